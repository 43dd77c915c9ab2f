' Holds two shared helpers and some shared types. IsTransExists runs one query inside the caller's
' connection and transaction. The query counts a month's statistics rows in five tables and
' returns the largest count. SetSpreadBackColor paints one row of a FarPoint sheet and picks each
' cell's text colour by whether that cell is editable. The structure and delegate types carry no
' logic.
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports Fennoren.Win.ShopaidExceptions
Imports DevExpress.XtraEditors
Imports FarPoint.Win.Spread
Imports System.Drawing.Imaging
Imports System.Drawing
Imports Fennoren.Win.DShopaid.PrintSettings
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.Win.Dshopaid.FacPack
Imports Fennoren.Win.ShopaidException4Sql
Imports WsCreditCardValidator4Plutus
Partial Public Class Util


    ''' <summary>
    ''' Returns the highest row count among the five statistics tables for StartDate's month, so any
    ''' nonzero result means some statistics exist. It returns 0 when no table or row comes back,
    ''' and passes any error on to the caller.
    ''' </summary>
    Public Shared Function IsTransExists(ByVal StartDate As DateTime, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction) As Integer
        Dim ds As DataSet
        Dim strSql As String = ""
        Dim data As Integer = 0
        Try
            ds = New DataSet
            strSql = ""
            strSql = strSql + " select max(cnt) from "
            strSql = strSql + " ( "
            ' Format fixes the day at 01, so any date in a month becomes the same
            ' month/01/two-digit-year text. The whole month therefore matches one stored key, and
            ' that text is spliced straight into the SQL.
            strSql = strSql + " select isnull(count(MonthOfStatistics),0)  as Cnt from CustomerTrans where MonthOfStatistics='" & Format(StartDate, "MM/01/yy") & "'"
            ' UNION drops duplicate counts, which cannot change MAX. If two tables both return 5,
            ' one 5 remains and the result is still 5.
            strSql = strSql + " union "
            strSql = strSql + " select isnull(count(MonthOfStatistics),0)  as Cnt from SupplierTrans where MonthOfStatistics='" & Format(StartDate, "MM/01/yy") & "'"
            strSql = strSql + " union "
            strSql = strSql + " select isnull(count(MonthOfStatistics),0)  as Cnt  from DivisionTrans where MonthOfStatistics='" & Format(StartDate, "MM/01/yy") & "'"
            strSql = strSql + " union "
            strSql = strSql + " select isnull(count(MonthOfStatistics),0)  as Cnt from SalesRepTrans where MonthOfStatistics='" & Format(StartDate, "MM/01/yy") & "'"
            strSql = strSql + " union "
            strSql = strSql + " select isnull(count(MonthOfStatistics),0)  as Cnt from StoreTrans where MonthOfStatistics='" & Format(StartDate, "MM/01/yy") & "'"
            strSql = strSql + " ) A"

            ds = (GetDataSet4Query(strSql, TransCon, Trans))
            ' If no table or no row comes back, execution falls through, and the function returns
            ' the Integer default of 0.
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    ' Val reads the first cell of the first row as a number before CInt narrows it
                    ' to the Integer result.
                    IsTransExists = CInt(Val(ds.Tables(0).Rows(0).Item(0)))
                    Exit Function
                End If
            End If
        Catch ex As Exception
            ' An error is passed on so callers can tell it apart from a month with no statistics.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Every column of the given row on the active sheet gets BackColor. Cells that are locked or
    ''' cannot take focus get LockedForeColor, and the rest get UnLockedForecolor. An out-of-range
    ''' RowId or any other error is shown in a message box, not thrown.
    ''' </summary>
    Public Shared Sub SetSpreadBackColor(ByVal spreadName As FpSpread, ByVal RowId As Integer, ByVal UnLockedForecolor As Color, ByVal LockedForeColor As Color, ByVal BackColor As Color)
        Try
            Dim ActiveSheet As SheetView = spreadName.ActiveSheet
            Dim iCol As Integer
            For iCol = 0 To ActiveSheet.ColumnCount - 1
                If ActiveSheet.Cells.Item(RowId, iCol).Locked = True Or ActiveSheet.Cells.Item(RowId, iCol).CanFocus = False Then
                    ActiveSheet.Cells.Item(RowId, iCol).ForeColor = LockedForeColor
                    ActiveSheet.Cells.Item(RowId, iCol).BackColor = BackColor
                Else
                    ActiveSheet.Cells.Item(RowId, iCol).ForeColor = UnLockedForecolor
                    ActiveSheet.Cells.Item(RowId, iCol).BackColor = BackColor
                End If
            Next
            ' Only clears the local reference, and the sheet itself stays in the spread.
            ActiveSheet = Nothing
        Catch ex As Exception
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Detailed), MsgHeader, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Structure Orgstruct
        Dim OrgCode As Integer
        Dim OrgName As String
        Dim OrgDb As String
    End Structure

    ''' <summary>
    ''' Delegate types that take one string, plus closeform with no arguments, for handlers with
    ''' those signatures.
    ''' </summary>
    Public Delegate Sub UpdateLabel(ByVal sTxt As String)
    Public Delegate Sub UpdateLabel1(ByVal sTxt1 As String)
    Public Delegate Sub UpdateLabel2(ByVal sTxt2 As String)
    Public Delegate Sub Updatepercentlbl(ByVal per As String)
    Public Delegate Sub updateprogress(ByVal value1 As String)
    Public Delegate Sub closeform()
End Class
