' Provides shared helpers for the FormUtil partial class: a semi-transparent selection renderer
' for spread grids, a transactional import that moves credit/debit notes, payments, pending debits
' and cheques from staging tables into live tables, and a set of spread-grid utilities. The grid
' helpers all work on the control's ActiveSheet. They export it to text, Excel or a DataSet's XML,
' give a 1-based column a typed cell format, blank zero numeric cells, and lock a sheet so only
' fields listed in the mastercorrections table stay editable. Export, SetSpreadColType and
' ClearZerosinSpread show errors in a message box, while the import and the correction loader pass
' exceptions on to the caller.
Option Explicit On

Imports Fennoren.win.DShopaid.BillCopies
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports System.IO
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports WsCreditcardValidator
Imports System.Net.Sockets
Imports FarPoint.Win.Spread


Partial Public Class FormUtil

#Region " Declarations "


#End Region
   
#Region " PathGradient Selection Renderer "
    ''' <summary>
    ''' Paints the grid's selection with a gradient instead of a flat fill, so the grid calls
    ''' PaintSelection for each selected area it draws.
    ''' </summary>
    Public Class PathGradientSelectionRenderer : Implements FarPoint.Win.Spread.ISelectionRenderer
        Public Sub PaintSelection(ByVal g As System.Drawing.Graphics, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) Implements FarPoint.Win.Spread.ISelectionRenderer.PaintSelection
            Dim myGpath As System.Drawing.Drawing2D.GraphicsPath
            Dim myPathGradBrush As System.Drawing.Drawing2D.PathGradientBrush
            Dim mypoints() As PointF
            ' A zero or negative width or height means there is nothing to paint, so no path or
            ' brush is built.
            If width > 0 And height > 0 Then
                myGpath = New System.Drawing.Drawing2D.GraphicsPath()
                Dim myRect As New Rectangle(x, y, width, height)
                myGpath.AddRectangle(myRect)
                ' The rectangle path gives the four corner points, and the brush is built from
                ' them. Its gradient therefore runs from the rectangle's centre out to its edges.
                mypoints = myGpath.PathPoints()
                myPathGradBrush = New System.Drawing.Drawing2D.PathGradientBrush(mypoints)
                ' Both colours use alpha 100 of 255, so the fill is partly transparent and the
                ' cell text under the selection stays readable.
                myPathGradBrush.CenterColor = Color.FromArgb(100, Color.White.R, Color.White.G, Color.White.B)
                ' A single surround colour applies to every boundary point, so all four edges fade
                ' to the same sky blue.
                Dim colors() As Color = {Color.FromArgb(100, Color.SkyBlue.R, Color.SkyBlue.G, Color.SkyBlue.B)}
                myPathGradBrush.SurroundColors = colors
                g.FillRectangle(myPathGradBrush, x, y, width, height)
                ' The brush and path are created again on every paint call, so they are disposed
                ' here. The Graphics object belongs to the caller and is left open.
                myPathGradBrush.Dispose()
                myGpath.Dispose()
            End If
        End Sub
    End Class
#End Region

    Public Shared Sub UpdateAccountInformation() 'Read the Account file from the hard disk and update the values in the table
        ' Only the customer side is refreshed here. UpdateAccSupplierInformation is not called.
        UpdateAccCustomerInformation()
    End Sub

    Public Shared Sub UpdateAccCustomerInformation()
        Dim TempConn As IDbConnection
        Dim ds As DataSet
        Try
            TempConn = Util.GetConnection()  ' :Copy to Temp Table and Update Information from the xml files available in drive e

            TempConn.Open()
            'Credit Debit
            Dim Tf As IDbTransaction
            ' Every later step receives Tf, so all the staging and insert work happens in one
            ' transaction. Nothing becomes permanent until the Commit at the end, and an exception
            ' anywhere skips that Commit.
            Tf = TempConn.BeginTransaction(IsolationLevel.ReadCommitted)
            ' Credit/debit notes use a fixed sequence that is repeated for the other two groups.
            ' The XML file, the staging table and the live table are passed to CreateXmlTable.
            ' Every staging row's isupdated is then set to 0, and existing rows are matched on the
            ' Transno and Transactiondate key pairs. Rows whose isupdated is null are reset to 0,
            ' the rows still at 0 are inserted into the live table, and those rows are then
            ' flagged 1.
            Util1.CreateXmlTable("e:\CDP_0208.xml", "DummyCCreditDebitNote", "CCreditDebitNote", TempConn, Tf)
            Util.Update("DummyCCreditdebitNote", "isupdated=0", TempConn, Tf, Nothing, Nothing)
            Util.UpdateExistingRows(TempConn, "isupdated", 2, "DummyCCreditdebitNote", "CCreditDebitNote", "Transno", "Transno", "Transactiondate", "transactiondate", Nothing, Tf)
            Util.Update("DummyCCreditDebitNote", "isupdated=0", TempConn, Tf, "isupdated is null", Nothing)
            Util1.InsertTable(TempConn, Tf, "DummyCCreditDebitNote", "CCreditDebitNote", "Isupdated=0", Nothing, Nothing, Nothing, Nothing)
            ' The payment copy below filters on Isupdated=1, so this flag decides which staged
            ' notes reach CPaymentinformation.
            Util.Update("DummyCCreditDebitNote", "isupdated=1", TempConn, Tf, "isupdated=0", Nothing)
            'Payment receipt
            Dim sqlstr1, sqlStr2 As String
            sqlstr1 = "Transactionnumber,seriestransid,seriesname,transno,Bill_voucher_datetime,Bill_receipt_Amt,CustomerCode"
            sqlStr2 = "notenumber,seriestransid,seriesname,transno,transactiondate,amount,customercode"
            ' The two column lists pair up by position and must stay the same length and order.
            ' For example, notenumber pairs with Transactionnumber, transactiondate with
            ' Bill_voucher_datetime, and amount with Bill_receipt_Amt.
            Util.InsertSelectiveColumn(TempConn, sqlStr2, sqlstr1, "DummyCCreditDebitNote", "CPaymentinformation", "Isupdated=1", Tf)
            'Pending Debits amount
            Util1.CreateXmlTable("e:\Cpn.xml", "DummyCCreditDebitNote1", "CCreditdebitNote", TempConn, Tf)
            ' This is the same flag sequence as for the first note file. Here it runs on a second
            ' staging table that also targets CCreditDebitNote.
            Util.Update("DummyCCreditdebitNote1", "isupdated=0", TempConn, Tf, Nothing, Nothing)
            Util.UpdateExistingRows(TempConn, "isupdated", 2, "DummyCCreditdebitNote1", "CCreditDebitNote", "Transno", "Transno", "Transactiondate", "transactiondate", Nothing, Tf)
            Util.Update("DummyCCreditDebitNote1", "isupdated=0", TempConn, Tf, "isupdated is null", Nothing)
            Util1.InsertTable(TempConn, Tf, "DummyCCreditDebitNote1", "CCreditDebitNote", "Isupdated=0", Nothing, Nothing, Nothing, Nothing)
            Util.Update("DummyCCreditDebitNote1", "isupdated=1", TempConn, Tf, "isupdated=0", Nothing)
            ' Nine target columns pair with nine source columns. transactiondate appears twice in
            ' sqlStr2, so it fills both transactiondate and duedate in CPendingPayments.
            sqlstr1 = "Transactionnumber,seriestransid,seriesname,transno,transactiondate,duedate,transactionDatetime,"
            sqlstr1 = sqlstr1 + "amountpayable, customercode"
            sqlStr2 = "notenumber,seriestransid,seriesname,transno,transactiondate,transactiondate,transactiontime,amount,customercode"
            ' Only flagged rows that also have transactionvalidity=0 become pending payments. The
            ' payment copy that follows takes every row flagged 1.
            Util.InsertSelectiveColumn(TempConn, sqlStr2, sqlstr1, "DummyCCreditDebitNote1", "CPendingPayments", "Isupdated=1 and transactionvalidity=0", Tf)
            ' insert payment into payment information table
            sqlstr1 = "Transactionnumber,seriestransid,seriesname,transno,Bill_voucher_datetime,Bill_receipt_Amt,CustomerCode"
            sqlStr2 = "notenumber,seriestransid,seriesname,transno,transactiondate,amount,customercode"
            Util.InsertSelectiveColumn(TempConn, sqlStr2, sqlstr1, "DummyCCreditDebitNote1", "CPaymentinformation", "Isupdated=1", Tf)
            'Cheques
            Util1.CreateXmlTable("e:\CPCh.xml", "DummyCCheques", "CCheques", TempConn, Tf)
            Dim Str As String
            ' Receipt numbers are trimmed first because ReceiptNumber is a match key below. Stray
            ' spaces would stop a staged cheque from matching its existing row.
            Str = "ReceiptNumber=rtrim(ltrim(receiptnumber))"
            Util.Update("DummyCCheques", Str, TempConn, Tf, Nothing, Nothing)
            Util.Update("DummyCcheques", "isupdated=0", TempConn, Tf, Nothing, Nothing)
            Util.UpdateExistingRows(TempConn, "isupdated", 2, "DummyCCheques", "ccheques", "Transno", "Transno", "ReceiptNumber", "ReceiptNumber", Nothing, Tf)
            Util.Update("DummyCCheques", "isupdated=0", TempConn, Tf, "isupdated is null", Nothing)
            Util1.InsertTable(TempConn, Tf, "DummyCCheques", "CCheques", "Isupdated=0", Nothing, Nothing, Nothing, Nothing)
            Util.Update("DummyCCheques", "isupdated=1", TempConn, Tf, "isupdated=0", Nothing)
            ' Rows flagged 1 are copied again, this time into CPendingCheques, after they have
            ' gone into CCheques.
            Util1.InsertTable(TempConn, Tf, "DummyCCheques", "CPendingCheques", "Isupdated=1", Nothing, Nothing, Nothing, Nothing)
            ' This is the only commit point for the whole customer import.
            Tf.Commit()


        Catch ex As Exception
            Throw (ex)

        Finally
            ' The connection is closed on both success and failure, but only if Open succeeded.
            If TempConn.State = ConnectionState.Open Then
                TempConn.Close()
            End If
        End Try

    End Sub

    Public Sub UpdateAccSupplierInformation()
        Dim TempConn As IDbConnection
        Dim Sqlstr As String, ds As DataSet, Stringfilter As String
        Try

            TempConn = Util.GetConnection()
            TempConn.Open()

            Dim Tf As IDbTransaction
            Tf = TempConn.BeginTransaction(IsolationLevel.ReadCommitted)
            Tf.Commit()
        Catch ex As Exception
            Throw (ex)

        Finally
            If TempConn.State = ConnectionState.Open Then
                TempConn.Close()
            End If
        End Try


    End Sub

    Private Sub ImportAccountsFromXML()

        Dim TempConn As IDbConnection, Sqlstr As String
        Dim ds As DataSet, i As Short, ds1 As DataSet, flag As Boolean
        Dim TempStr As String, SqlStr1 As String, tf As IDbTransaction
        flag = False

        Try
            If flag = True Then
                DevExpress.Xtraeditors.XtraMessageBox.show("Accounts File Imported Successfully!", "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            DevExpress.Xtraeditors.XtraMessageBox.show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), "DShoapid", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub


    ''' <summary>
    ''' Exports the grid's active sheet in the chosen format through a save dialog. Cancelling the
    ''' dialog does nothing, and errors are shown in a message box instead of being thrown.
    ''' </summary>
    Public Shared Sub Export(ByVal ExportMode As ExportType, ByVal sprCtrl As FarPoint.Win.Spread.FpSpread, Optional ByVal Ds As DataSet = Nothing)
        Dim FilePath As String
        Dim KeySucced As Boolean

        Dim SaveFile As System.Windows.Forms.SaveFileDialog
        Try
            ' An empty sheet stops the export before any dialog opens, even for the XML mode,
            ' which writes Ds and not the sheet.
            If sprCtrl.ActiveSheet.RowCount <= 0 Then
                DevExpress.Xtraeditors.XtraMessageBox.show("No Records Found to Export", msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            SaveFile = New System.Windows.Forms.SaveFileDialog

            If ExportMode = ExportType.TextFielExport Then
                SaveFile.Filter = "text files (*.txt)|*.txt"
                SaveFile.FilterIndex = 2

                SaveFile.RestoreDirectory = True

                If SaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    FilePath = SaveFile.FileName

                    ' The sheet writes the text file itself, and its Boolean result selects which
                    ' message is shown.
                    KeySucced = sprCtrl.ActiveSheet.SaveTextFile(FilePath, True)
                    If KeySucced = True Then
                        DevExpress.Xtraeditors.XtraMessageBox.show("Text File Exported Successfully to " & FilePath, "Report")
                    Else
                        DevExpress.Xtraeditors.XtraMessageBox.show("Error in Exporting Text File ", "Report")
                    End If
                End If
            ElseIf ExportMode = ExportType.XmlFileExport Then
                SaveFile = New System.Windows.Forms.SaveFileDialog
                SaveFile.Filter = "XML files (*.xml)|*.xml"
                SaveFile.FilterIndex = 2

                SaveFile.RestoreDirectory = True

                If SaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    FilePath = SaveFile.FileName
                    ' XML export writes the DataSet passed in as Ds, not the grid's cells.
                    Ds.WriteXml(FilePath)
                    DevExpress.Xtraeditors.XtraMessageBox.show("XML File Exported Successfully to " & FilePath, "Report")
                End If
            ElseIf ExportMode = ExportType.ExcelFileExport Then
                SaveFile.Filter = "Excel files (*.xls)|*.xls"
                SaveFile.FilterIndex = 2

                SaveFile.RestoreDirectory = True

                If SaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    FilePath = SaveFile.FileName
                    ' The header text is turned brown only for the saved workbook. Afterwards it
                    ' takes the colour of the first row header, so the header ends up matching the
                    ' row headers rather than its earlier colour.
                    sprCtrl.ActiveSheet.ColumnHeader.Columns(0, sprCtrl.ActiveSheet.ColumnCount - 1).ForeColor = Color.Brown
                    ' SaveAsFiltered is passed so the saved workbook follows the sheet's current
                    ' filtering.
                    KeySucced = sprCtrl.SaveExcel(FilePath, FarPoint.Excel.ExcelSaveFlags.SaveAsFiltered)
                    sprCtrl.ActiveSheet.ColumnHeader.Columns(0, sprCtrl.ActiveSheet.ColumnCount - 1).ForeColor = sprCtrl.ActiveSheet.RowHeader.Rows(0).ForeColor
                    If KeySucced = True Then
                        DevExpress.Xtraeditors.XtraMessageBox.show("Excel File Exported Successfully to " & FilePath, "Report")
                    Else
                        DevExpress.Xtraeditors.XtraMessageBox.show("Error in Exporting Excel File ", "Report")
                    End If
                End If
            End If
        Catch ex As Exception
            DevExpress.Xtraeditors.XtraMessageBox.show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Col is 1-based: Col 3 formats sheet column index 2. ColType is a numeric code, and codes not
    ''' listed below leave the column unchanged.
    ''' </summary>
    Public Shared Sub SetSpreadColType(ByVal SpCtrl As FarPoint.Win.Spread.FpSpread, ByVal Col As Integer, ByVal ColType As Integer)
        Try
            Dim ComboCell As FarPoint.Win.Spread.CellType.ComboBoxCellType
            Dim DateCell As FarPoint.Win.Spread.CellType.DateTimeCellType
            Dim NumCell As FarPoint.Win.Spread.CellType.NumberCellType
            Dim PercCell As FarPoint.Win.Spread.CellType.PercentCellType
            Dim sheet As FarPoint.Win.Spread.SheetView
            ' The type is applied only to rows that exist now, from row 0 to RowCount - 1. With no
            ' rows there is nothing to format, and rows added later keep their old type.
            If SpCtrl.ActiveSheet.RowCount <= 0 Then Exit Sub
            sheet = SpCtrl.ActiveSheet
            Select Case ColType
                Case 3 'IntType
                    NumCell = New FarPoint.Win.Spread.CellType.NumberCellType
                    NumCell.DecimalPlaces = 0
                    ' Signed integers may range from -999999 to 99999999999999. The positive
                    ' variants below use 0 as their minimum.
                    NumCell.MinimumValue = -999999
                    NumCell.MaximumValue = 99999999999999
                    NumCell.LeadingZero = CellType.LeadingZero.No
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = NumCell
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right

                Case 4 'DoubleType
                    NumCell = New FarPoint.Win.Spread.CellType.NumberCellType
                    NumCell.DecimalPlaces = 2
                    NumCell.LeadingZero = CellType.LeadingZero.No
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = NumCell
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                Case 5 'floattype
                    NumCell = New FarPoint.Win.Spread.CellType.NumberCellType
                    NumCell.DecimalPlaces = 3
                    NumCell.LeadingZero = CellType.LeadingZero.No
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = NumCell
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                Case 6 ' PositiveIntType
                    NumCell = New FarPoint.Win.Spread.CellType.NumberCellType
                    NumCell.DecimalPlaces = 0
                    NumCell.MinimumValue = 0
                    NumCell.MaximumValue = 99999999999999
                    NumCell.LeadingZero = CellType.LeadingZero.No
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = NumCell
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                Case 7 'Positive Double Type
                    NumCell = New FarPoint.Win.Spread.CellType.NumberCellType
                    NumCell.DecimalPlaces = 2
                    NumCell.MinimumValue = 0
                    NumCell.MaximumValue = 99999999999999
                    NumCell.LeadingZero = CellType.LeadingZero.No
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = NumCell
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                Case 8 'Positive Float Type
                    NumCell = New FarPoint.Win.Spread.CellType.NumberCellType
                    NumCell.DecimalPlaces = 3
                    NumCell.MinimumValue = 0
                    NumCell.MaximumValue = 99999999999999
                    NumCell.LeadingZero = CellType.LeadingZero.No
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = NumCell
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                Case 9    'Date types
                    DateCell = New FarPoint.Win.Spread.CellType.DateTimeCellType
                    DateCell.DateSeparator = "/"
                    DateCell.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = DateCell

                ' Percent cells allow 0 to 100 with two decimals and a spin button for stepping
                ' the value.
                Case 12 ' percentage
                    PercCell = New FarPoint.Win.Spread.CellType.PercentCellType
                    PercCell.SpinButton = True
                    PercCell.DecimalPlaces = 2
                    PercCell.MinimumValue = 0.0
                    PercCell.MaximumValue = 100.0
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = PercCell

                ' Code 14 shows dates as month and year only, for example 03 2024.
                Case 14
                    DateCell = New FarPoint.Win.Spread.CellType.DateTimeCellType
                    DateCell.DateSeparator = "/"
                    DateCell.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
                    DateCell.UserDefinedFormat = "MM yyyy"
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = DateCell

                ' Code 22 is a non-negative number with four decimal places.
                Case 22
                    NumCell = New FarPoint.Win.Spread.CellType.NumberCellType
                    NumCell.DecimalPlaces = 4
                    NumCell.MinimumValue = 0
                    NumCell.MaximumValue = 99999999999999
                    NumCell.LeadingZero = CellType.LeadingZero.No
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = NumCell
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                ' Code 23 shows day and month only, for example 15 03.
                Case 23
                    DateCell = New FarPoint.Win.Spread.CellType.DateTimeCellType
                    DateCell.DateSeparator = "/"
                    DateCell.DateTimeFormat = FarPoint.Win.Spread.CellType.DateTimeFormat.UserDefined
                    DateCell.UserDefinedFormat = "dd MM"
                    sheet.Cells(0, Col - 1, sheet.RowCount - 1, Col - 1).CellType = DateCell
            End Select
            sheet = Nothing
        Catch ex As Exception
            DevExpress.Xtraeditors.XtraMessageBox.show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Blanks numeric cells whose value is zero when ZeroOption is True. With False, the loops
    ''' still run but change nothing.
    ''' </summary>
    Public Shared Sub ClearZerosinSpread(ByVal sprCtrl As FarPoint.Win.Spread.FpSpread, ByVal ZeroOption As Boolean)
        Dim RowNo As Integer, ColNo As Integer, SheetName As FarPoint.Win.Spread.SheetView, CollLen As System.Collections.Hashtable
        Try
            SheetName = sprCtrl.ActiveSheet

            For RowNo = 0 To SheetName.RowCount - 1
                For ColNo = 0 To SheetName.ColumnCount - 1
                    If ZeroOption Then     'is active cell text being set,then remove ZERO
                        ' Only cells whose own CellType is NumberCellType are checked, which
                        ' matches how SetSpreadColType assigns types cell by cell. Text, date and
                        ' percent cells are never cleared.
                        If TypeOf SheetName.Cells(RowNo, ColNo).CellType Is FarPoint.Win.Spread.CellType.NumberCellType Then
                            ' Val gives 0 for empty or non-numeric values, so those number cells
                            ' are also set to empty text.
                            If Val(SheetName.Cells(RowNo, ColNo).Value) = 0 Then
                                SheetName.Cells(RowNo, ColNo).Text = ""
                            End If
                        End If
                    End If
                Next
            Next
            SheetName = Nothing
        Catch ex As Exception
            DevExpress.Xtraeditors.XtraMessageBox.show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''Description:This method is used to load Master Corrections
    ''               tHE corrections to be done for Masters are obtained and updated in sprcontrols corresponding to
    ''               The form Id passed
    Public Shared Sub LoadSelectiveMastersettings(ByRef TempCon As IDbConnection, ByVal FormId As Integer, ByRef SpCtrl1 As FpSpread, Optional ByRef spctrl2 As FpSpread = Nothing, Optional ByRef Batchspread As FpSpread = Nothing)
        Dim MasterFields() As String, RowIdx As Integer, i As Integer, RowIndex As Integer, k As Integer, h As Integer
        Dim ds As DataSet, ht As Hashtable, ht2 As Hashtable
        Try
            ' Only the first row's Fieldname is used, split on "|". For example, "Name|Rate|Name"
            ' yields NAME and RATE in the table, and the duplicate is skipped. A form with no row
            ' leaves every grid untouched.
            ds = Util.GetDataSet4Query("Select Fieldname,Fieldid from mastercorrections where formid=" & FormId, TempCon, Nothing)
            If ds.Tables(0).Rows.Count > 0 Then
                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                    MasterFields = Split(ds.Tables(0).Rows(0)(0), "|")
                Else
                    MasterFields = New String() {}
                End If
            Else
                Exit Sub
            End If
            ht = New Hashtable
            For i = 0 To MasterFields.Length - 1
                ' Keys are stored upper-cased and looked up upper-cased, so matching ignores case.
                If Not ht.Contains(UCase(MasterFields(i))) Then
                    ht.Add(UCase(MasterFields(i)), i)
                End If
            Next
            'For the first spread control
            SpCtrl1.ActiveSheet.Cells(0, 0, SpCtrl1.ActiveSheet.RowCount - 1, SpCtrl1.ActiveSheet.ColumnCount - 1).Locked = True
            ' The whole sheet is locked and made unfocusable first. The loop then opens column 2
            ' only on rows whose column 0 text is a listed field.
            SpCtrl1.ActiveSheet.Cells(0, 0, SpCtrl1.ActiveSheet.RowCount - 1, SpCtrl1.ActiveSheet.ColumnCount - 1).CanFocus = False
            For RowIdx = 0 To SpCtrl1.ActiveSheet.RowCount - 1
                If ht.Contains(UCase(SpCtrl1.ActiveSheet.Cells(RowIdx, 0).Text)) Then
                    SpCtrl1.ActiveSheet.Cells(RowIdx, 2).Locked = False
                    SpCtrl1.ActiveSheet.Cells(RowIdx, 2).CanFocus = True
                    ' Red in column 1 is kept, so only non-red labels are recoloured dark violet
                    ' to mark a correctable field.
                    If SpCtrl1.ActiveSheet.Cells(RowIdx, 1).ForeColor <> Color.Red Then
                        SpCtrl1.ActiveSheet.Cells(RowIdx, 1).ForeColor = Color.DarkViolet
                    End If
                    ' This remembers the last matching row, which gets the active cell at the end.
                    ' With no match it stays 0, so the cursor lands on row 0, column 2.
                    RowIndex = RowIdx
                End If
            Next
            'For the second spread control
            If Not spctrl2 Is Nothing Then
                ' The second grid follows the same row-based rule, but its matches do not move the
                ' active cell.
                spctrl2.ActiveSheet.Cells(0, 0, spctrl2.ActiveSheet.RowCount - 1, spctrl2.ActiveSheet.ColumnCount - 1).Locked = True
                spctrl2.ActiveSheet.Cells(0, 0, spctrl2.ActiveSheet.RowCount - 1, spctrl2.ActiveSheet.ColumnCount - 1).CanFocus = False
                For RowIdx = 0 To spctrl2.ActiveSheet.RowCount - 1
                    If ht.Contains(UCase(spctrl2.ActiveSheet.Cells(RowIdx, 0).Text)) Then
                        spctrl2.ActiveSheet.Cells(RowIdx, 2).Locked = False
                        spctrl2.ActiveSheet.Cells(RowIdx, 2).CanFocus = True
                        If spctrl2.ActiveSheet.Cells(RowIdx, 1).ForeColor <> Color.Red Then
                            spctrl2.ActiveSheet.Cells(RowIdx, 1).ForeColor = Color.DarkViolet
                        End If
                    End If
                Next
            End If
            'For the batchspread
            If Not Batchspread Is Nothing Then
                If Batchspread.ActiveSheet.RowCount > 0 Then

                    Batchspread.ActiveSheet.Cells(0, 0, Batchspread.ActiveSheet.RowCount - 1, Batchspread.ActiveSheet.ColumnCount - 1).Locked = True
                    Batchspread.ActiveSheet.Cells(0, 0, Batchspread.ActiveSheet.RowCount - 1, Batchspread.ActiveSheet.ColumnCount - 1).CanFocus = False
                    ' The batch grid is matched by column label, not by row text. Its field list
                    ' comes from the mastercorrections row with formid 0, not from the form's own
                    ' row.
                    ds = Util.GetDataSet4Query("Select Fieldname,Fieldid from mastercorrections where formid=0", TempCon, Nothing)
                    If ds.Tables(0).Rows.Count > 0 Then
                        If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                            MasterFields = Split(ds.Tables(0).Rows(0)(0), "|")
                        End If
                        ht2 = New Hashtable
                        For i = 0 To MasterFields.Length - 1
                            If Not ht2.Contains(UCase(MasterFields(i))) Then
                                ht2.Add(UCase(MasterFields(i)), i)
                            End If
                        Next
                        For k = 0 To Batchspread.ActiveSheet.ColumnCount - 1
                            If ht2.Contains(UCase(Batchspread.ActiveSheet.Columns(k).Label)) Then
                                For h = 0 To Batchspread.ActiveSheet.RowCount - 1
                                    ' A matching label unlocks its entire column, one cell per
                                    ' row.
                                    Batchspread.ActiveSheet.Cells(h, k).Locked = False
                                    Batchspread.ActiveSheet.Cells(h, k).CanFocus = True
                                Next

                            End If
                        Next
                    End If
                End If
            End If
            ' Focus goes back to the first grid after all grids are set, so editing starts in its
            ' value column.
            SpCtrl1.ActiveSheet.SetActiveCell(RowIndex, 2)
            SpCtrl1.Focus()
        Catch ex As Exception
            ' Unlike the grid helpers, this loader rethrows its errors, so the caller must handle
            ' query failures.
            Throw ex
        End Try
    End Sub

End Class
