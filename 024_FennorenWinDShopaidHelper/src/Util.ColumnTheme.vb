Option Explicit On
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Text
Imports System.IO
Imports Fennoren.Win.DShopaid.Maintainence
Imports Fennoren.Win.ShopaidExceptions
Imports System.Net.Mail
Imports Fennoren.Win.DShopaid.InwardCopies
Imports Fennoren.Win.Shopaid4Sql

Partial Public Class Util

#Region " Theme "
    ''' <summary>
    ''' Function sets Colour to row of a spread control
    ''' </summary>
    ''' <param name="spread">FpSpread control</param>
    ''' <param name="StartIndex">Index from which records begins</param>
    ''' <param name="IsAlternative">Flag str set the alternate row colour change or not</param>
    ''' <param name="MenuGroupID">Menu Group Id</param>
    ''' <remarks></remarks>
    Public Shared Function ApplySpreadColumnTheme(ByVal spread As FpSpread, ByVal StartIndex As Integer, ByVal IsAlternative As Boolean, ByVal MenuGroupID As Integer)

        Dim i As Integer
        Dim RowIndex As String

        ' Errors are shown in a message box, not thrown. Columns coloured before the failure keep
        ' their new colours.
        Try
            ' Open connection and get data 
            DS_ControlTheme = GetDataSet4Query(String.Format("select * from ThemeSetting4Controls where ThemeID={0} and MenuGroupID={1}", ThemeID, MenuGroupID), Nothing)

            ' RowIndex of DataSet
            RowIndex = GetRowIndex("FpSpread")

            ' Check row index is not null
            If RowIndex IsNot Nothing Then

                ' This colours columns, not rows. If StartIndex is at or past the column count,
                ' nothing changes.
                For i = StartIndex To spread.ActiveSheet.Columns.Count - 1

                    'Check if alternative colour need to changed
                    If IsAlternative Then
                        '   First row will be different 
                        If i Mod 2 = StartIndex Mod 2 Then
                            ' Parity is taken relative to StartIndex, so column StartIndex always
                            ' gets BackColor1. For example, with StartIndex 1, columns 1, 3 and 5
                            ' get BackColor1, and columns 2 and 4 get BackColor2.
                            spread.ActiveSheet.Columns(i).BackColor = StringToColor(DS_ControlTheme.Tables(0).Rows(CInt(RowIndex))("BackColor1"))
                        Else
                            spread.ActiveSheet.Columns(i).BackColor = StringToColor(DS_ControlTheme.Tables(0).Rows(CInt(RowIndex))("BackColor2"))
                        End If
                    Else
                        ' Else Set the back colour
                        spread.ActiveSheet.Columns(i).BackColor = StringToColor(DS_ControlTheme.Tables(0).Rows(CInt(RowIndex))("BackColor1"))
                    End If

                    'Set the Fore colour
                    spread.ActiveSheet.Columns(i).ForeColor = StringToColor(DS_ControlTheme.Tables(0).Rows(CInt(RowIndex))("ForeColor"))
                Next

            End If
        Catch ex As Exception
            'If any exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MoreDetail), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' Function Overloaded with No start index , It is default set to 0
    ''' </summary>
    ''' <param name="spread">Spread Control</param>
    ''' <param name="IsAlternative">Flag determined whether alternate row need to change </param>
    ''' <param name="MenuGroupID">Menu group Id</param>
    ''' <remarks></remarks>
    Public Shared Function ApplySpreadColumnTheme(ByVal spread As FpSpread, ByVal IsAlternative As Boolean, ByVal MenuGroupID As Integer)

        'Call funtion Applying the colour from start index 0
        ApplySpreadColumnTheme(spread, 0, IsAlternative, MenuGroupID)

    End Function
#End Region


    ''' <summary>
    ''' Function Set Font Format
    ''' </summary>
    ''' <returns>Font </returns>
    ''' <remarks></remarks>
    Public Shared Function GetFont() As Font

        ' Each call returns a new Font, which the caller owns and should dispose.
        Return New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

    End Function


    ''' <summary>
    ''' Function Get Menu Group Id by Menu Name
    ''' </summary>
    ''' <returns>Menu group Id</returns>
    ''' <remarks></remarks>
    Public Shared Function GetMenuGroupID(ByVal MenuName As String)
        Dim DS As New DataSet

        Try
            'Fetching Menu Group Id 
            DS = GetDataSet4Query(String.Format("Select MenuGroupID from MenuPermission4Roles where Caption='{0}'", Replace(MenuName, "'", "''")), Nothing)
            ' Apostrophes in the caption are doubled above so the SQL literal stays intact. If no
            ' row matches, the exception is caught, a message is shown and Nothing is returned. If
            ' several rows match, the first one wins.
            Return DS.Tables(0).Rows(0)("MenuGroupID")
        Catch ex As Exception
            ' If any Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MoreDetail), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' Function Get Menu Id by Menu Name
    ''' </summary>
    ''' <returns>Menu Id</returns>
    ''' <remarks></remarks>
    Public Shared Function GetMenuID(ByVal MenuName As String)
        Dim DS As New DataSet

        Try
            'Fetching Menu Id
            DS = GetDataSet4Query(String.Format("Select MenuID from MenuPermission4Roles where Caption='{0}'", Replace(MenuName, "'", "''")), Nothing)
            ' Same rules as GetMenuGroupID: the first matching row wins, and Nothing is returned
            ' when there is no match.
            Return DS.Tables(0).Rows(0)("MenuID")
        Catch ex As Exception
            ' If any Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MoreDetail), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    ''' <summary>
    ''' Function Get Parent Id by Menu Name
    ''' </summary>
    ''' <returns>Parent Id</returns>
    ''' <remarks></remarks>
    Public Shared Function GetParentID(ByVal MenuName As String)
        Dim DS As New DataSet

        Try
            'Fetching Parent Id
            DS = GetDataSet4Query(String.Format("Select Parentid from MenuPermission4Roles where Caption='{0}'", Replace(MenuName, "'", "''")), Nothing)
            ' Same rules as GetMenuGroupID: the first matching row wins, and Nothing is returned
            ' when there is no match.
            Return DS.Tables(0).Rows(0)("Parentid")
        Catch ex As Exception
            ' If any Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MoreDetail), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function


    ''' <summary>
    ''' Function Sets the coressponding text color and background color for Auto suggesting text box 
    ''' </summary>
    ''' <param name="control">Any type of control</param>
    ''' <param name="ColumnId">Column Id</param>
    ''' <param name="Rowid">Row Id</param>
    ''' <remarks></remarks>
    Public Shared Sub SetIndicatorColor4AutoSuggestBox(ByVal control As Control, Optional ByVal ColumnId As Integer = 0, Optional ByVal Rowid As Integer = -1)
        Dim spdSearch As FpSpread
        Try
            ' A non-spread control is coloured as a whole, and ColumnId and Rowid are ignored.
            If TypeOf control Is FpSpread Then         ' Checking for the spread control
                spdSearch = New FpSpread
                spdSearch = CType(control, FpSpread)

                ' Rowid -1 colours the whole column, and Rowid 0 or more colours one cell. Any
                ' value below -1 changes nothing.
                If Rowid = -1 Then                     ' Set the Fore colour and back colour for the whole column
                    spdSearch.ActiveSheet.Columns(ColumnId).BackColor = Color.AliceBlue
                    spdSearch.ActiveSheet.Columns(ColumnId).ForeColor = Color.Black
                Else
                    If Rowid >= 0 Then                 ' Set the Fore colour and back colour for spread cell
                        spdSearch.ActiveSheet.Cells(Rowid, ColumnId).ForeColor = Color.Black
                        spdSearch.ActiveSheet.Cells(Rowid, ColumnId).BackColor = Color.AliceBlue
                    End If
                End If

            Else                                      ' Set the Fore colour and back colour for textbox
                control.ForeColor = Color.Black
                control.BackColor = Color.AliceBlue

            End If
        Catch ex As Exception
            'If any Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MoreDetail), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Function returns the Column name in Database coressponding to PrintOrder Structure
    ''' </summary>
    ''' <param name="PrnOrd">Instance of PrintSettings.PRINTORDER Structure</param>
    ''' <returns>sColumnName</returns>
    ''' <remarks></remarks>
    Public Shared Function GetOrderColumn4Pnet(ByVal PrnOrd As PrintSettings.PRINTORDER) As String
        Dim sColumnName As String
        Try
            If PrnOrd = PrintSettings.PRINTORDER.EanCode Then
                sColumnName = "ProductCode"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.ProductName Then
                sColumnName = "ProductName"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.CatalogueCode Then
                sColumnName = "AlternateProductCode"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.DivisionCode Then
                sColumnName = "DivisionCode"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.DivAbbreviation Then
                sColumnName = "DivAbbreviation"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.RackNo Then
                sColumnName = "RackDescription"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.LocationId Then
                sColumnName = "LocationID"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.Discount Then
                sColumnName = "DiscountPercent"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.AuditGroup Then
                sColumnName = "DepartmentCode"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.AuditType Then
                sColumnName = "ClassCode"
            ElseIf PrnOrd = PrintSettings.PRINTORDER.SubClass Then
                sColumnName = "SubClassCode"

            ElseIf PrnOrd = PrintSettings.PRINTORDER.PageBreak Then
                ' This is a page-break marker rather than a database column name.
                sColumnName = "--Page--"
            Else
                ' Any PRINTORDER value not listed above falls back to the Id column.
                sColumnName = "Id"
            End If
        Catch ex As Exception
            ' If any Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.MoreDetail), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return sColumnName
    End Function

#Region " Pnet Log File Creation "

    Public Shared Function CreateLogforPNetFile(ByVal Message As StringBuilder)
        'Gets the Current Directory of Application
        Dim strCurrentdirectory As String = Environment.CurrentDirectory
        Dim strDirName As String = strCurrentdirectory & "\" & "Pnet"
        Dim strBarrowDateWithoutSymbol As String

        ' The date is formatted with the invariant culture so "/" is always the separator and the
        ' split always yields day, month and year. The file name becomes the eight digits ddMMyyyy
        ' plus ".txt", giving one log file per day.
        Dim arrBarrowDate() As String = Split(System.DateTime.Now.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), "/")
        strBarrowDateWithoutSymbol = arrBarrowDate(0) + arrBarrowDate(1) + arrBarrowDate(2)
        Dim strFileName As String = strCurrentdirectory & "\Pnet\" & strBarrowDateWithoutSymbol & ".txt"
        Dim objInputWriter As System.IO.StreamWriter
        Dim objFileStream As System.IO.FileStream
        ' Any failure while creating or writing the log is swallowed, so logging never interrupts
        ' the caller.
        Try

            'Checks whether directory Pnet is already Exists or Not.
            'If it Not Exists then it makes that Directory 
            If Not Directory.Exists(strDirName) Then
                Directory.CreateDirectory(strDirName)
            End If
            'Checks whether strFileName Exists If the Specified File is not Exists Then it will make a new File
            'with the Given Name
            If Not File.Exists(strFileName) Then

                ' The handle from File.Create is closed at once so the file can be reopened below
                ' for appending.
                objFileStream = File.Create(strFileName)
                objFileStream.Close()

            End If
            If File.Exists(strFileName) Then

                ' Append mode positions the stream at the end, so each call adds one line after
                ' earlier entries.
                objFileStream = New FileStream(strFileName, FileMode.Append)
                objInputWriter = New StreamWriter(objFileStream)
                objInputWriter.WriteLine(Message)
                ' Closing the writer flushes the text and also closes the underlying FileStream.
                objInputWriter.Close()

            End If

        Catch ex As Exception


        End Try

    End Function


#End Region


End Class
