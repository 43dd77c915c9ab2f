' Upserts master records for rate groups, roles and currencies from a DataTable, inside a
' connection and transaction that the caller supplies. Each method walks the rows in order. For
' each row it loads the existing record by its key, or creates a new one with that key when the
' lookup raises the type's not-found exception. It then copies every known column that the table
' has and whose cell is not DBNull, and saves with Update. Columns the table lacks are gathered on
' the first row and reported once through WriteErrorDescription. Any other exception stops the
' loop, is written to the sync error log, is shown to the user, and makes the method return False.
Imports System.IO
Imports System.xml

Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Text
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Fennoren.Win.DShopaid.Helper.Util
Imports Fennoren.Win.Shopaid.UcPagerV
Imports Fennoren.Util.ExcelReader
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports Fennoren.Win.Shopaid4Sql
Imports FarPoint.Win.Spread.Model


Partial Public Class ImportExportUtil


#Region "Data Table Operation"

#Region "Methods to Export Table to File"

#Region "Import"
    'Table Wise Import
#Region " MASTERS IMPORT"

    ''' <summary>
    ''' Imports rate-group rows keyed by RateGroupCode and returns True once every row has been
    ''' saved. For an empty table the loop never runs, so nothing is reported and True is returned.
    ''' Rows saved before a failure have already been through Update on trans, so whether they
    ''' persist depends on what the caller does with the transaction after a False result.
    ''' </summary>
    Private Function RateGroupImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        ' Collects the names of expected columns that are absent from dt, each followed by a
        ' comma. For example, a table lacking RateType and Isactive yields "RateType,Isactive,".
        Dim sb As StringBuilder = New StringBuilder
        Dim obj As ProductRateGroup
        Dim objTableName As String = "ProductRateGroup"
        Try
            ' The outer Try wraps the whole loop, so the first failing row ends the import and
            ' leaves all later rows unprocessed.
            For iRowcounter As Integer = 0 To dt.Rows.Count - 1
                Try
                    ' Doubling each single quote keeps the key inside the quoted filter. A code
                    ' O'Neil becomes the filter RateGroupCode = 'O''Neil'. If the RateGroupCode
                    ' column itself is missing, reading the cell throws, which bypasses this inner
                    ' Catch and lands in the outer handler.
                    obj = New ProductRateGroup("RateGroupCode = '" & Replace(dt.Rows(iRowcounter)("RateGroupCode").ToString(), "'", "''") & "'", con, trans, False)
                Catch ex As ProductRateGroupNotFoundException
                    ' Only the not-found exception means "insert". The new object gets the key
                    ' from the row, and the other properties are filled below.
                    obj = New ProductRateGroup(con, trans)
                    obj.RateGroupCode = dt.Rows(iRowcounter)("RateGroupCode")
                End Try

                ' A present column with a DBNull cell is skipped rather than assigned. An existing
                ' record therefore keeps its stored value, and a new one keeps whatever default
                ' the object starts with.
                If dt.Columns.Contains("Description") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Description")) Then
                        obj.Description = dt.Rows(iRowcounter)("Description")
                    End If
                Else
                    ' Column presence is a property of the whole table, so checking on row 0 alone
                    ' lists each missing column exactly once.
                    If iRowcounter = 0 Then
                        sb.Append("Description,")
                    End If
                End If
                If dt.Columns.Contains("RateType") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("RateType")) Then
                        obj.RateType = dt.Rows(iRowcounter)("RateType")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("RateType,")
                    End If
                End If
                ' Rate1Percent through Rate10Percent follow the same pattern. Each assignment
                ' converts the cell's Object value to the property type, and a value that cannot
                ' convert throws and aborts the import through the outer handler.
                If dt.Columns.Contains("Rate1Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate1Percent")) Then
                        obj.Rate1Percent = dt.Rows(iRowcounter)("Rate1Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate1Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate2Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate2Percent")) Then
                        obj.Rate2Percent = dt.Rows(iRowcounter)("Rate2Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate2Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate3Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate3Percent")) Then
                        obj.Rate3Percent = dt.Rows(iRowcounter)("Rate3Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate3Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate4Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate4Percent")) Then
                        obj.Rate4Percent = dt.Rows(iRowcounter)("Rate4Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate4Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate5Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate5Percent")) Then
                        obj.Rate5Percent = dt.Rows(iRowcounter)("Rate5Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate5Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate6Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate6Percent")) Then
                        obj.Rate6Percent = dt.Rows(iRowcounter)("Rate6Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate6Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate7Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate7Percent")) Then
                        obj.Rate7Percent = dt.Rows(iRowcounter)("Rate7Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate7Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate8Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate8Percent")) Then
                        obj.Rate8Percent = dt.Rows(iRowcounter)("Rate8Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate8Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate9Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate9Percent")) Then
                        obj.Rate9Percent = dt.Rows(iRowcounter)("Rate9Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate9Percent,")
                    End If
                End If
                If dt.Columns.Contains("Rate10Percent") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rate10Percent")) Then
                        obj.Rate10Percent = dt.Rows(iRowcounter)("Rate10Percent")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rate10Percent,")
                    End If
                End If
                ' Audit dates and users are taken from the file as they are when present. This
                ' code does not stamp them itself.
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("CreationDate")) Then
                        obj.CreationDate = dt.Rows(iRowcounter)("CreationDate")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("CreationDate,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("ModifiedDate")) Then
                        obj.ModifiedDate = dt.Rows(iRowcounter)("ModifiedDate")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("ModifiedDate,")
                    End If
                End If
                If dt.Columns.Contains("CreatedByUser") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("CreatedByUser")) Then
                        obj.CreatedByUser = dt.Rows(iRowcounter)("CreatedByUser")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("CreatedByUser,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedByUser") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("ModifiedByUser")) Then
                        obj.ModifiedByUser = dt.Rows(iRowcounter)("ModifiedByUser")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("ModifiedByUser,")
                    End If
                End If
                ' DataColumnCollection.Contains and the DataRow name indexer match column names
                ' without regard to case, so a column spelled IsActive in the file is still found
                ' here.
                If dt.Columns.Contains("Isactive") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Isactive")) Then
                        obj.Isactive = dt.Rows(iRowcounter)("Isactive")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Isactive,")
                    End If
                End If

                ' The missing-column report is written before row 0 is saved, inside the same
                ' transaction, and is not repeated for later rows.
                If iRowcounter = 0 Then 'When First Row does not contain certain columns
                    WriteErrorDescription(sb, objTableName, con, trans, TransDateTime)
                End If
                ' Update saves either the loaded record or the newly created one; which of the two
                ' is decided solely by the lookup at the top of the loop.
                obj.Update()
            Next
            Return True
        Catch ex As Exception

            ' The log call is given con and Nothing rather than trans. ErrorType.Master and the
            ' table name identify which master import failed.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, objTableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Message), TransDateTime)
            ' The message box is modal, so the method does not return False until the user
            ' dismisses it.
            XtraMessageBox.Show("Error In Master Import - " & Util.FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Imports role rows keyed by RoleID, using the same lookup-or-create, copy-if-present and
    ''' report-missing sequence as the rate-group import.
    ''' </summary>
    Private Function RoleImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim sb As StringBuilder = New StringBuilder
        Dim obj As Role
        Dim objTableName As String = "Role"
        Try
            For iRowcounter As Integer = 0 To dt.Rows.Count - 1
                Try
                    ' RoleID is turned into text and quoted as a string literal in the filter,
                    ' with single quotes doubled. A role ID of 5 gives RoleID = '5'.
                    obj = New Role("RoleID = '" & Replace(dt.Rows(iRowcounter)("RoleID").ToString(), "'", "''") & "'", con, trans, False)
                Catch ex As RoleNotFoundException
                    ' A new role takes RoleID straight from the cell without conversion. A DBNull
                    ' key therefore reaches the property assignment here rather than being
                    ' skipped.
                    obj = New Role(con, trans)
                    obj.RoleID = dt.Rows(iRowcounter)("RoleID")
                End Try

                ' Permission, module and group columns are copied only when the column exists and
                ' the cell is not DBNull. A blank stored value can be written, but a NULL cell
                ' never clears one.
                If dt.Columns.Contains("Rolename") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Rolename")) Then
                        obj.Rolename = dt.Rows(iRowcounter)("Rolename")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Rolename,")
                    End If
                End If
                If dt.Columns.Contains("Grouppermissions") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Grouppermissions")) Then
                        obj.Grouppermissions = dt.Rows(iRowcounter)("Grouppermissions")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Grouppermissions,")
                    End If
                End If
                If dt.Columns.Contains("Modules") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Modules")) Then
                        obj.Modules = dt.Rows(iRowcounter)("Modules")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Modules,")
                    End If
                End If
                If dt.Columns.Contains("Disablegroup") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Disablegroup")) Then
                        obj.Disablegroup = dt.Rows(iRowcounter)("Disablegroup")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Disablegroup,")
                    End If
                End If
                If dt.Columns.Contains("Facpermissions") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Facpermissions")) Then
                        obj.Facpermissions = dt.Rows(iRowcounter)("Facpermissions")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Facpermissions,")
                    End If
                End If
                ' Presence is tested with the spelling isActive. Because the column match ignores
                ' case, a file column named IsActive or Isactive also satisfies this test.
                If dt.Columns.Contains("isActive") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("isActive")) Then
                        obj.isActive = dt.Rows(iRowcounter)("isActive")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("isActive,")
                    End If
                End If
                If dt.Columns.Contains("ThemeID") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("ThemeID")) Then
                        obj.ThemeID = dt.Rows(iRowcounter)("ThemeID")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("ThemeID,")
                    End If
                End If
                If dt.Columns.Contains("MenuOrder") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("MenuOrder")) Then
                        obj.MenuOrder = dt.Rows(iRowcounter)("MenuOrder")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("MenuOrder,")
                    End If
                End If
                ' For a file holding only RoleID, every one of the eight optional column names is
                ' collected in sb and reported here before the first role is saved.
                If iRowcounter = 0 Then 'When First Row does not contain certain columns
                    WriteErrorDescription(sb, objTableName, con, trans, TransDateTime)
                End If
                ' Each row is saved as soon as it is read, so a failure on row n leaves rows 0 to
                ' n-1 already written within trans.
                obj.Update()
            Next
            Return True
        Catch ex As Exception

            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, objTableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Message), TransDateTime)
            XtraMessageBox.Show("Error In Master Import - " & Util.FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Imports currency rows keyed by CurrencyCode with the same per-row upsert as the two imports
    ''' above. The flow differs only in the set of columns copied.
    ''' </summary>
    Private Function CurrencyImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim sb As StringBuilder = New StringBuilder
        Dim obj As Currency
        Dim objTableName As String = "Currency"
        Try
            For iRowcounter As Integer = 0 To dt.Rows.Count - 1
                Try
                    ' The key goes through ToString and quote doubling before it is placed in the
                    ' filter, so a numeric cell such as 840 becomes CurrencyCode = '840'.
                    obj = New Currency("CurrencyCode = '" & Replace(dt.Rows(iRowcounter)("CurrencyCode").ToString(), "'", "''") & "'", con, trans, False)
                Catch ex As CurrencyNotFoundException
                    obj = New Currency(con, trans)
                    obj.CurrencyCode = dt.Rows(iRowcounter)("CurrencyCode")
                End Try

                ' Description and ShortDescription are copied separately. A file that has only one
                ' of them reports the other as missing on row 0.
                If dt.Columns.Contains("Description") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("Description")) Then
                        obj.Description = dt.Rows(iRowcounter)("Description")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("Description,")
                    End If
                End If
                If dt.Columns.Contains("ShortDescription") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("ShortDescription")) Then
                        obj.ShortDescription = dt.Rows(iRowcounter)("ShortDescription")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("ShortDescription,")
                    End If
                End If
                ' ExchangeRate is assigned from the cell's Object value. A non-numeric cell fails
                ' the conversion, and the outer handler then stops the whole currency import.
                If dt.Columns.Contains("ExchangeRate") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("ExchangeRate")) Then
                        obj.ExchangeRate = dt.Rows(iRowcounter)("ExchangeRate")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("ExchangeRate,")
                    End If
                End If
                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("IsActive")) Then
                        obj.IsActive = dt.Rows(iRowcounter)("IsActive")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("IsActive,")
                    End If
                End If
                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("CreationDate")) Then
                        obj.CreationDate = dt.Rows(iRowcounter)("CreationDate")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("CreationDate,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("ModifiedDate")) Then
                        obj.ModifiedDate = dt.Rows(iRowcounter)("ModifiedDate")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("ModifiedDate,")
                    End If
                End If
                ' The mixed-case spellings CreatedbyUser and ModifiedbyUser still match file
                ' columns spelled CreatedByUser, since the column lookup ignores case.
                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("CreatedbyUser")) Then
                        obj.CreatedbyUser = dt.Rows(iRowcounter)("CreatedbyUser")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("CreatedbyUser,")
                    End If
                End If
                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("ModifiedbyUser")) Then
                        obj.ModifiedbyUser = dt.Rows(iRowcounter)("ModifiedbyUser")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("ModifiedbyUser,")
                    End If
                End If
                ' CurrencyDenomination follows the same skip-on-DBNull rule, so an existing
                ' currency keeps its denomination when the cell is empty.
                If dt.Columns.Contains("CurrencyDenomination") Then
                    If Not IsDBNull(dt.Rows(iRowcounter)("CurrencyDenomination")) Then
                        obj.CurrencyDenomination = dt.Rows(iRowcounter)("CurrencyDenomination")
                    End If
                Else
                    If iRowcounter = 0 Then
                        sb.Append("CurrencyDenomination,")
                    End If
                End If
                ' When the table has every expected column, sb is still empty at this point and is
                ' passed to WriteErrorDescription as it is.
                If iRowcounter = 0 Then 'When First Row does not contain certain columns
                    WriteErrorDescription(sb, objTableName, con, trans, TransDateTime)
                End If
                ' Update runs after the optional report for row 0, so the missing-column entry is
                ' written even if saving that first currency then fails.
                obj.Update()
            Next
            Return True
        Catch ex As Exception

            ' The failure is logged under the Currency table name and reaches the user as the same
            ' "Error In Master Import" message used by the other two imports.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, objTableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Message), TransDateTime)
            XtraMessageBox.Show("Error In Master Import - " & Util.FormatErrorMessage(ex, ErrorMsgFormat.Message), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False

        End Try

    End Function
#End Region


#End Region '#End Region For Import
#End Region '#End Region For Export/Import
#End Region 'Dt
End Class
