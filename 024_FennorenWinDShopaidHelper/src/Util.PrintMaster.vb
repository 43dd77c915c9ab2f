' Loads printer assignments and print settings into shared datasets, and writes one bill's loyalty
' data to an XML file. GetPrintmasterInDataset reads the PrinterManagerBasedOn option into
' Globe.PrintManagerBasedon and picks a query keyed by machine name or by user.
' GetPrintSettingInDataset passes that same value to a stored procedure, so its result follows
' whichever mode was last stored. CreateBillxmlForLoyaltyPoints stands apart: it checks two
' options, runs a stored procedure over UserCon and turns its three result tables into one nested
' XML document.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports FarPoint.Win.Spread
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.VisualBasic.ControlChars
Imports PlutusZip
Imports Fennoren.DShopaid.Data4Sql
Imports DevExpress.XtraEditors
Imports System.Security.Permissions

Partial Public Class Util

#Region "Print manager related variables and functions"

    Public Shared Sub GetPrintmasterInDataset()

        Try
            ' The value "System" keys printer rows by this machine's name; any other value keys
            ' them by the current UserName.
            Globe.PrintManagerBasedon = GetOptionParameter(6, "PrinterManagerBasedOn", False, False, Nothing, Nothing, Nothing)
            If Globe.PrintManagerBasedon = "System" Then
                ' An upper bound above 1 means CommonDb holds at least three entries, and in that
                ' case the dvw_ views are queried instead of the plain tables.
                If UBound(CommonDb) > 1 Then
                    ' Single quotes in the machine name are doubled so they stay inside the SQL
                    ' string literal, e.g. O'Hare becomes O''Hare. The blank UserName column
                    ' matches the extra column that the user-based queries carry.
                    DsPrintermaster = GetDataSet4Query("select dvw_orgprintermaster.*,'' as UserName from dvw_orgprintermaster where Systemname='" & Replace(System.Environment.MachineName, "'", "''") & "'", Nothing)
                Else
                    ' The plain-table queries also add a blank OrgDb column, which the view
                    ' queries do not add.
                    DsPrintermaster = GetDataSet4Query("select printermaster.*,'' as UserName,'' as OrgDb from printermaster where Systemname='" & Replace(System.Environment.MachineName, "'", "''") & "'", Nothing)
                End If

            Else
                If UBound(CommonDb) > 1 Then
                    ' The same quote doubling is applied to UserName, and a blank SystemName
                    ' column matches the machine-based queries.
                    DsPrintermaster = GetDataSet4Query("select dvw_printermaster4Users.*,'' as SystemName from dvw_printermaster4Users where UserName='" & Replace(UserName, "'", "''") & "'", Nothing)
                Else
                    DsPrintermaster = GetDataSet4Query("select printermaster4Users.*,'' as SystemName,'' as OrgDb from printermaster4Users where UserName='" & Replace(UserName, "'", "''") & "'", Nothing)
                End If

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub GetPrintSettingInDataset(Optional ByVal DB As String = "")

        Dim con As IDbConnection = Nothing
        Dim trn As IDbTransaction = Nothing
        Try

            ' An empty DB keeps the connection's default database; otherwise the connection
            ' switches to DB before the transaction begins.
            con = GetConnection()
            con.Open()
            If DB <> "" Then
                con.ChangeDatabase(DB)
            End If
            trn = con.BeginTransaction

            Dim pc As New MyParameterCollection
            ' Reads the mode stored by GetPrintmasterInDataset; if that has not run, whatever
            ' value Globe.PrintManagerBasedon currently holds is sent.
            pc.Add(New MyParameter("@PrintMasterBasedOn", Globe.PrintManagerBasedon))
            pc.Add(New MyParameter("@Username", UserName))
            pc.Add(New MyParameter("@Systemname", System.Environment.MachineName))
            DsPrintsettings = GetDataSet4SP("dsp_GetPrintSettings4dataset", pc, con, trn)
            trn.Commit()
            ' Clearing trn after a successful commit keeps the Finally block from rolling back; if
            ' the procedure throws, trn is still set and is rolled back, and any rollback error is
            ' swallowed.
            trn = Nothing

        Catch ex As Exception
            Throw ex

        Finally

            If Not (trn Is Nothing) Then
                Try
                    trn.Rollback()
                Catch
                End Try
            End If
            If Not (con Is Nothing) Then
                If con.State = ConnectionState.Open Then
                    con.Close()
                End If
            End If

        End Try

    End Sub


#End Region

#Region "Bill xml file related variables and functions"

    Public Shared Sub CreateBillxmlForLoyaltyPoints(ByVal BNumber As String, ByVal BillDate As Date)

        Dim GenerateBillXML As Boolean
        Dim bds As DataSet
        Dim i As Integer
        Dim j As Integer
        Dim objXmlWriter As System.Xml.XmlTextWriter = Nothing
        Try
            Try
                ' Val turns the option text into a number, so "1" or "2" enables output, while
                ' "0", text without leading digits, or an exception when reading the option
                ' disables it.
                GenerateBillXML = Val(GetOptionParameter(18, "GenerateBillXML", True, False, Nothing, Nothing, Nothing)) <> 0
            Catch ex As Exception
                GenerateBillXML = False
            End Try

            If GenerateBillXML = False Then Exit Sub

            Dim BillXMLFilePath As String
            BillXMLFilePath = GetOptionParameter(18, "Bill XML File Path", False, False, Nothing, Nothing, Nothing)

            ' In Visual Basic a string equals Nothing when it is empty, so both a missing and a
            ' blank path end here without writing a file.
            If BillXMLFilePath = Nothing Then Exit Sub

            If System.IO.Directory.Exists(BillXMLFilePath) = False Then
                System.IO.Directory.CreateDirectory(BillXMLFilePath)
            End If

            ' The writer creates or overwrites Bill.xml in that folder, so each call replaces the
            ' previous bill's file.
            objXmlWriter = New System.Xml.XmlTextWriter(BillXMLFilePath & "\Bill.xml", System.Text.Encoding.UTF8)
            objXmlWriter.WriteStartDocument(True)
            objXmlWriter.Formatting = System.Xml.Formatting.Indented
            objXmlWriter.Indentation = 2

            objXmlWriter.WriteStartElement("pos_capillary_integration")

            Dim PC As MyParameterCollection
            PC = New MyParameterCollection
            PC.Add(New MyParameter("@BNunber", BNumber))
            ' The date is sent as text with month first, then day, then a four-digit year.
            PC.Add(New MyParameter("@BillDate", Format(BillDate, "MM/dd/yyyy")))

            bds = New DataSet
            bds = GetDataSet4SP("dsp_CreateBillXml4Rbill", PC, UserCon, Nothing)

            If bds.Tables.Count > 0 Then

                ' With fewer than three tables only the empty pos_capillary_integration root is
                ' written.
                If bds.Tables.Count >= 3 Then

                    objXmlWriter.WriteStartElement("pos_Bill")
                    objXmlWriter.WriteStartAttribute("type")
                    ' i is still 0 here, so the type attribute comes from column 0 of the first
                    ' row of table 0.
                    objXmlWriter.WriteString(bds.Tables(0).Rows(i).Item(0))
                    objXmlWriter.WriteEndAttribute()

                    For i = 0 To (bds.Tables(0).Rows.Count - 1)
                        ' The loop starts at column 1 because column 0 supplies the type
                        ' attribute; each remaining column becomes a child element named after the
                        ' column, and a DBNull value yields an empty element.
                        For j = 1 To (bds.Tables(0).Columns.Count - 1)
                            objXmlWriter.WriteStartElement(bds.Tables(0).Columns(j).ColumnName)
                            If Not IsDBNull(bds.Tables(0).Rows(i).Item(j)) Then
                                objXmlWriter.WriteString(bds.Tables(0).Rows(i).Item(j))
                            Else
                                objXmlWriter.WriteString("")
                            End If
                            objXmlWriter.WriteEndElement()
                        Next


                    Next

                    objXmlWriter.WriteStartElement("bill_lineitems")

                    ' Each row of table 1 becomes a lineitem element inside bill_lineitems, with
                    ' one child per column, column 0 included.
                    For i = 0 To (bds.Tables(1).Rows.Count - 1)
                        objXmlWriter.WriteStartElement("lineitem")
                        For j = 0 To (bds.Tables(1).Columns.Count - 1)
                            objXmlWriter.WriteStartElement(bds.Tables(1).Columns(j).ColumnName)
                            If Not IsDBNull(bds.Tables(1).Rows(i).Item(j)) Then
                                objXmlWriter.WriteString(bds.Tables(1).Rows(i).Item(j))
                            Else
                                objXmlWriter.WriteString("")
                            End If
                            objXmlWriter.WriteEndElement()
                        Next
                        objXmlWriter.WriteEndElement()
                    Next

                    objXmlWriter.WriteEndElement()


                    For i = 0 To (bds.Tables(2).Rows.Count - 1)
                        objXmlWriter.WriteStartElement("payment")
                        objXmlWriter.WriteStartAttribute("type")
                        objXmlWriter.WriteString(bds.Tables(2).Rows(i)(0))
                        objXmlWriter.WriteEndAttribute()
                        ' Column 0 of table 2 is the payment type, compared case-insensitively;
                        ' for externalcard column 1 is written as card_number, and for any other
                        ' type it is written as value.
                        If UCase(bds.Tables(2).Rows(i)(0)) = UCase("externalcard") Then
                            objXmlWriter.WriteStartElement("card_number")
                            If Not IsDBNull(bds.Tables(2).Rows(i)(1)) Then
                                objXmlWriter.WriteString(bds.Tables(2).Rows(i)(1))
                            Else
                                objXmlWriter.WriteString("")
                            End If
                            objXmlWriter.WriteEndElement()
                        Else
                            objXmlWriter.WriteStartElement("value")
                            If Not IsDBNull(bds.Tables(2).Rows(i)(1)) Then
                                objXmlWriter.WriteString(bds.Tables(2).Rows(i)(1))
                            Else
                                objXmlWriter.WriteString("")
                            End If
                            objXmlWriter.WriteEndElement()
                        End If
                        objXmlWriter.WriteEndElement()
                    Next

                    ' Closes pos_Bill.
                    objXmlWriter.WriteEndElement()

                End If

            End If
            ' Closes the pos_capillary_integration root.
            objXmlWriter.WriteEndElement()
            objXmlWriter.WriteEndDocument()
            objXmlWriter.Close()
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so a failure here does not stop the
            ' caller.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Closes the writer when an exception left it open, releasing the file.
            If Not (objXmlWriter Is Nothing) AndAlso objXmlWriter.WriteState <> System.Xml.WriteState.Closed Then
                objXmlWriter.Close()
            End If
        End Try


    End Sub

#End Region

End Class
