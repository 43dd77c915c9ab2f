' Imports rows from DataTables into four master tables (state, city, size and gender), working
' inside a connection and transaction that the caller passes in. Each import loops over the rows
' and looks up the existing record by its code. If no record matches, the lookup throws a
' not-found exception, and the code builds a new record with that code. It then copies the
' required name column, copies each optional column that exists and is not null, and saves the
' record. The optional columns missing from the table are reported once, before the first save,
' through WriteErrorDescription. On any exception the import writes to the sync error log, shows a
' message box and returns False, so the caller decides what happens to the transaction.
Imports System
Imports System.data
Imports System.IO
Imports System.XML
Imports System.Runtime.CompilerServices
Imports System.Text
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.Win.Shopaid4Sql.SyncErrorLogs
Imports Fennoren.Win.Shopaid4Sql.SyncLogs
Imports Fennoren.Win.Shopaid4Sql.SyncProcessPointers
Imports Fennoren.Win.ShopaidExceptions
Imports Microsoft.VisualBasic
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.Dshopaid.FacPack
Imports Fennoren.Win.DShopaid.Billcopies
Imports Fennoren.Win.DShopaid.ReportDesigner
Imports Fennoren.Win.DShopaid.InwardCopies
Imports System.Data.SqlClient
Imports MSXML2
Imports Fennoren.win.DShopaid.Maintainence
Imports System.Environment
Imports System.Management
Imports DevExpress.XtraEditors

Partial Public Class ImportExportUtil

    ''' <summary>
    ''' The caption for every message box these imports show. IIf evaluates both branches and Or
    ''' does not short-circuit, which is harmless here because every operand is a constant or a
    ''' simple property read. Package ids 1 and 6 give the "-DE" caption and any other id gives
    ''' "-RE". Because the field is Shared, it is computed once per type load, so a PackageId that
    ''' changes later is not reflected.
    ''' </summary>
    Public Shared msgheader As String = IIf(Util.PackageId = 1 Or Util.PackageId = 6, "Shopaid.Net-DE", "Shopaid.Net-RE")
    Private DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox

    Public crunchedData() As Byte = Nothing
    Private param As MyParameterCollection
    Private myreader As SqlDataReader
    Private ds As New DataSet
    Private ds2 As New DataSet
    Private ds10 As New DataSet
    Private SrcPath As String = ""
    Private DestPath As String = ""
    Public SrcPath1 As String = ""
    Private FileName As String = ""
    Private FirstName As String = ""
    Private LastName As String = ""
    ''' <summary>
    ''' Each import method declares its own local i, which shadows this field, so the row loops
    ''' below never read or change it.
    ''' </summary>
    Private i As Integer = 0
    Private diar() As FileInfo
    Private di As DirectoryInfo

    ''' <summary>
    ''' Upserts State rows by StateCode. It returns True after every row has been saved, including
    ''' when the table has no rows (the loop body never runs, so nothing is logged). It returns
    ''' False after logging when any row fails. Rows saved before a failure are not undone here;
    ''' that depends on what the caller does with Trans.
    ''' </summary>
    Private Function StateImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim i As Integer
        Dim ColumnsnotFound As New StringBuilder
        Dim State As Fennoren.DShopaid.Data4Sql.State
        Dim Description As String = "State"
        Try
            For i = 0 To dt.Rows.Count - 1
                Try
                    ' The code is embedded in a filter string with each single quote doubled, so a
                    ' code of O'K becomes StateCode = 'O''K'. Convert.ToString turns a DBNull code
                    ' into an empty string, so a null code is looked up as StateCode = ''.
                    State = New Data4Sql.State("StateCode = '" & Replace(Convert.ToString(dt.Rows(i).Item("StateCode")), "'", "''") & "'", con, Trans, False)
                Catch ex1 As StateNotFoundException
                    State = New Data4Sql.State(con, Trans)
                    ' The code is assigned only on the new-record path; an existing record keeps
                    ' the code it was found by.
                    State.StateCode = dt.Rows(i).Item("StateCode")
                End Try
                ' StateName is read without checking for the column first. A table without it
                ' throws on the first row, which sends control to the outer catch and aborts the
                ' whole import.
                State.StateName = dt.Rows(i).Item("StateName")
                ' Optional-column pattern used throughout: a present column with a DBNull cell
                ' leaves the property as it was. For an existing record that keeps the stored
                ' value, and for a new record it keeps the object's initial value.
                If dt.Columns.Contains("Abbreviation") Then
                    If Not IsDBNull(dt.Rows(i).Item("Abbreviation")) Then
                        State.Abbreviation = dt.Rows(i).Item("Abbreviation")
                    End If
                Else
                    ' Every row has the same columns, so a missing column is recorded only on row
                    ' 0. This stops the name from repeating once per row. Each name is followed by
                    ' a comma, so two missing columns give "Abbreviation,OldCode,".
                    If i = 0 Then
                        ColumnsnotFound.Append("Abbreviation,")
                    End If
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then
                        State.CreationDate = dt.Rows(i).Item("CreationDate")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("CreationDate,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then
                        State.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("ModifiedDate,")
                    End If
                End If
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then
                        State.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("CreatedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then
                        State.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("ModifiedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then
                        State.isActive = dt.Rows(i).Item("isActive")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("isActive,")
                    End If
                End If
                If dt.Columns.Contains("OldCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("OldCode")) Then
                        State.OldCode = dt.Rows(i).Item("OldCode")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("OldCode,")
                    End If
                End If
                ' The report runs only for row 0, after all optional columns have been checked and
                ' before that row's Update. It is passed the builder even when no column is
                ' missing, so the builder may be empty.
                If i = 0 Then
                    WriteErrorDescription(ColumnsnotFound, Description, con, Trans, TransDateTime)
                End If
                ' Saves through the connection and transaction given to the record's constructor,
                ' so each row's write is part of the caller's Trans.
                State.Update()
            Next
            Return True
        Catch ex As Exception
            ' Nothing is passed for the second argument and ErrorType.Master is used, so the
            ' failure is logged against the "State" description together with the detailed
            ' exception text.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Description, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            XtraMessageBox.Show("Error In City Master Import - " + Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Any failure, whether a missing required column, a bad cast or a failed Update, ends
            ' the loop at that row; the rows after it are not attempted.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Upserts City rows by CityCode and follows the same lookup, copy, report and save order as
    ''' StateImport. In addition it takes the state a city belongs to from an optional StateCode
    ''' column.
    ''' </summary>
    Private Function CityImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim i As Integer
        Dim ColumnsnotFound As New StringBuilder
        Dim City As Fennoren.DShopaid.Data4Sql.city
        Dim Description As String = "City"
        Try
            For i = 0 To dt.Rows.Count - 1
                Try
                    ' Single quotes in the code are doubled before it is embedded in the filter,
                    ' so the quote cannot end the literal early.
                    City = New Data4Sql.city("CityCode = '" & Replace(Convert.ToString(dt.Rows(i).Item("CityCode")), "'", "''") & "'", con, Trans, False)
                Catch ex1 As CityNotFoundException
                    City = New Data4Sql.city(con, Trans)
                    City.CityCode = dt.Rows(i).Item("CityCode")
                End Try
                ' The column is named "Cityname" here. A DataTable column lookup falls back to a
                ' case-insensitive match, so a column named CityName is still found. A table with
                ' no such column in any case throws, and the outer catch handles it.
                City.CityName = dt.Rows(i).Item("Cityname")
                If dt.Columns.Contains("Abbreviation") Then
                    If Not IsDBNull(dt.Rows(i).Item("Abbreviation")) Then
                        City.Abbreviation = dt.Rows(i).Item("Abbreviation")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("Abbreviation,")
                    End If
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then
                        City.CreationDate = dt.Rows(i).Item("CreationDate")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("CreationDate,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then
                        City.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("ModifiedDate,")
                    End If
                End If
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then
                        City.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("CreatedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then
                        City.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("ModifiedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then
                        City.isActive = dt.Rows(i).Item("isActive")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("isActive,")
                    End If
                End If
                If dt.Columns.Contains("OldCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("OldCode")) Then
                        City.OldCode = dt.Rows(i).Item("OldCode")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("OldCode,")
                    End If
                End If
                ' StateCode is copied as given, with no check in this method that a matching state
                ' exists. Running StateImport first in the same transaction is the only way these
                ' rows could already be there.
                If dt.Columns.Contains("StateCode") Then
                    If Not IsDBNull(dt.Rows(i).Item("StateCode")) Then
                        City.StateCode = dt.Rows(i).Item("StateCode")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("StateCode,")
                    End If
                End If
                ' As in StateImport, the missing-column report is written once, before the first
                ' City.Update.
                If i = 0 Then
                    WriteErrorDescription(ColumnsnotFound, Description, con, Trans, TransDateTime)
                End If
                City.Update()
            Next
            Return True
        Catch ex As Exception
            ' Failures are logged under the "City" description, so the log can tell them apart
            ' from state, size and gender failures.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Description, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            XtraMessageBox.Show("Error In City Master Import - " + Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Upserts SizeMaster rows by SizeCode in the same order as the other imports. The optional
    ''' columns are the six audit and abbreviation columns; there is no OldCode or StateCode
    ''' handling here.
    ''' </summary>
    Private Function SizeImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim i As Integer
        Dim ColumnsnotFound As New StringBuilder
        Dim Size As Fennoren.DShopaid.Data4Sql.SizeMaster
        Dim Description As String = "Size"
        Try
            For i = 0 To dt.Rows.Count - 1
                Try
                    ' "Sizecode" in the item lookup differs from the SizeCode filter text only in
                    ' case, and the DataTable lookup matches it without regard to case. A DBNull
                    ' code becomes an empty string and is looked up as SizeCode = ''.
                    Size = New Data4Sql.SizeMaster("SizeCode = '" & Replace(Convert.ToString(dt.Rows(i).Item("Sizecode")), "'", "''") & "'", con, Trans, False)
                Catch ex1 As SizeMasterNotFoundException
                    Size = New Data4Sql.SizeMaster(con, Trans)
                    Size.SizeCode = dt.Rows(i).Item("SizeCode")
                End Try
                ' SizeDescription is required in the same way that StateName and CityName are: a
                ' missing column aborts the import through the outer catch.
                Size.SizeDescription = dt.Rows(i).Item("SizeDescription")
                If dt.Columns.Contains("Abbreviation") Then
                    If Not IsDBNull(dt.Rows(i).Item("Abbreviation")) Then
                        Size.Abbreviation = dt.Rows(i).Item("Abbreviation")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("Abbreviation,")
                    End If
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then
                        Size.CreationDate = dt.Rows(i).Item("CreationDate")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("CreationDate,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then
                        Size.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("ModifiedDate,")
                    End If
                End If
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then
                        Size.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("CreatedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then
                        Size.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("ModifiedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then
                        Size.isActive = dt.Rows(i).Item("isActive")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("isActive,")
                    End If
                End If
                ' With no OldCode check, at most six names can be reported for this table.
                If i = 0 Then
                    WriteErrorDescription(ColumnsnotFound, Description, con, Trans, TransDateTime)
                End If
                ' Each row is saved before the next row is read, so a failure on row n leaves rows
                ' 0 to n-1 already written in Trans.
                Size.Update()
            Next
            Return True
        Catch ex As Exception
            ' Failures are logged under the "Size" description, using the same ErrorType.Master
            ' category as the other imports.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Description, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            XtraMessageBox.Show("Error In Master Import - " + Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Upserts Gender rows by GenderCode and covers the same optional columns as SizeImport. It
    ''' returns True after every row is saved and False after logging the first failure.
    ''' </summary>
    Private Function GenderImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim i As Integer
        Dim ColumnsnotFound As New StringBuilder
        Dim Gender As Fennoren.DShopaid.Data4Sql.Gender
        Dim Description As String = "Gender"
        Try
            For i = 0 To dt.Rows.Count - 1
                Try
                    ' The filter is built in the same way as the others, with quotes doubled. If
                    ' the lookup throws an exception other than GenderNotFoundException, it is not
                    ' caught here and goes straight to the outer catch.
                    Gender = New Data4Sql.Gender("GenderCode = '" & Replace(Convert.ToString(dt.Rows(i).Item("Gendercode")), "'", "''") & "'", con, Trans, False)
                Catch ex1 As GenderNotFoundException
                    Gender = New Data4Sql.Gender(con, Trans)
                    Gender.GenderCode = dt.Rows(i).Item("GenderCode")
                End Try
                ' GenderName is the required column for this table; its absence throws on row 0,
                ' before anything has been saved.
                Gender.GenderName = dt.Rows(i).Item("GenderName")
                If dt.Columns.Contains("Abbreviation") Then
                    If Not IsDBNull(dt.Rows(i).Item("Abbreviation")) Then
                        Gender.Abbreviation = dt.Rows(i).Item("Abbreviation")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("Abbreviation,")
                    End If
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then
                        Gender.CreationDate = dt.Rows(i).Item("CreationDate")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("CreationDate,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then
                        Gender.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("ModifiedDate,")
                    End If
                End If
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("CreatedbyUser")) Then
                        Gender.CreatedbyUser = dt.Rows(i).Item("CreatedbyUser")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("CreatedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(i).Item("ModifiedbyUser")) Then
                        Gender.ModifiedbyUser = dt.Rows(i).Item("ModifiedbyUser")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("ModifiedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(i).Item("isActive")) Then
                        Gender.isActive = dt.Rows(i).Item("isActive")
                    End If
                Else
                    If i = 0 Then
                        ColumnsnotFound.Append("isActive,")
                    End If
                End If
                ' On row 0 the report runs before Gender.Update. If WriteErrorDescription throws,
                ' that error also goes to the outer catch, and no row of this table is saved.
                If i = 0 Then
                    WriteErrorDescription(ColumnsnotFound, Description, con, Trans, TransDateTime)
                End If
                Gender.Update()
            Next
            Return True
        Catch ex As Exception
            ' Failures are logged under the "Gender" description, and then the user sees the
            ' detailed message in a box that uses the msgheader caption.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, Description, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            XtraMessageBox.Show("Error In Master Import - " + Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' False tells the caller the import stopped partway. Any rows saved before the failure
            ' remain pending in Trans until the caller commits or rolls it back.
            Return False
        End Try
    End Function
End Class
