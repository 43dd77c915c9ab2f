' Copies rows from incoming DataTables into the modifier action type, product modifier header and
' product modifier detail tables through the Data4Sql record classes. The action type and header
' importers work one row at a time: each row gets its own transaction, an existing record is
' looked up by its key and updated, and a not-found exception switches the row to building and
' inserting a new record. The detail importer uses one transaction for the whole table: it deletes
' the stored details for each ModifierId present, then writes every row again. All three collect
' the names of expected columns missing from the table, log them once through
' WriteErrorDescription, and on failure log to the sync error log, roll back the open transaction,
' show a message and return False.
#Region "Imports"
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid.CreateReorderReport.Reorderreport
Imports System.Text

#End Region

Partial Public Class ImportExportUtil

#Region "ImportFunctions"


#Region "Master Datas"
    ''' <summary>
    ''' Upserts each row of dt into ModifierActionTypeMaster keyed by ActionCode and returns True
    ''' only if every row was committed. Transdate is not read. The trans argument is replaced by a
    ''' new transaction for each row, so rows committed before a failing row stay committed.
    ''' </summary>
    Private Function ModificationTypeMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim Record As Integer
        Dim cols As New Text.StringBuilder
        Dim objModificationTypeMaster As ModifierActionTypeMaster
        Dim TableName As String = "ModifierActionTypeMaster"
        Try

            ' An empty table skips the loop and returns True without logging anything.
            For Record = 0 To dt.Rows.Count - 1

                ' Each row commits on its own, so an error rolls back only the row being
                ' processed.
                trans = con.BeginTransaction
                Try

                    ' Val parses the leading digits of the cell, for example "12" and "12A" both
                    ' become 12, while "A12" becomes 0. If the ActionCode column is absent,
                    ' reading the cell throws and the outer handler ends the import.
                    objModificationTypeMaster = New ModifierActionTypeMaster("ActionCode=" & Val(dt.Rows(Record)("ActionCode")), con, trans, True)


                    ' Columns that exist but hold DBNull are skipped, so the record keeps the
                    ' value it already had. Columns that are missing are noted only while handling
                    ' row 0, so each name is reported once per import.
                    If dt.Columns.Contains("ActionName") Then
                        If Not IsDBNull(dt.Rows(Record)("ActionName")) Then objModificationTypeMaster.ActionName = dt.Rows(Record)("ActionName")
                    Else
                        If Record = 0 Then cols.Append("ActionName,")
                    End If



                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(Record)("CreationDate")) Then objModificationTypeMaster.CreationDate = dt.Rows(Record)("CreationDate")
                    Else
                        If Record = 0 Then cols.Append("CreationDate,")
                    End If


                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(Record)("CreatedbyUser")) Then objModificationTypeMaster.CreatedbyUser = dt.Rows(Record)("CreatedbyUser")
                    Else
                        If Record = 0 Then cols.Append("CreatedbyUser,")
                    End If


                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(Record)("ModifiedDate")) Then objModificationTypeMaster.ModifiedDate = dt.Rows(Record)("ModifiedDate")
                    Else
                        If Record = 0 Then cols.Append("ModifiedDate,")
                    End If


                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(Record)("ModifiedbyUser")) Then objModificationTypeMaster.ModifiedbyUser = dt.Rows(Record)("ModifiedbyUser")
                    Else
                        If Record = 0 Then cols.Append("ModifiedbyUser,")
                    End If


                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(Record)("IsActive")) Then objModificationTypeMaster.IsActive = dt.Rows(Record)("IsActive")
                    Else
                        If Record = 0 Then cols.Append("IsActive,")
                    End If


                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(Record)("Abbreviation")) Then objModificationTypeMaster.Abbreviation = dt.Rows(Record)("Abbreviation")
                    Else
                        If Record = 0 Then cols.Append("Abbreviation,")
                    End If

                    ' Writes the missing-column list once, inside row 0's transaction, before that
                    ' row is saved.
                    If Record = 0 Then WriteErrorDescription(cols, TableName, con, trans, TransDateTime)
                    ' Saves the record found by the lookup. If the lookup threw the not-found
                    ' exception, control goes straight to the handler below without reaching this
                    ' line.
                    objModificationTypeMaster.Update()
                Catch ex As ModifierActionTypeMasterNotFoundException

                    ' Builds a new record on the same transaction for a key that is not stored
                    ' yet. Exceptions raised in this handler are not caught here, so they reach
                    ' the outer handler.
                    objModificationTypeMaster = New Fennoren.DShopaid.Data4Sql.ModifierActionTypeMaster(con, trans)
                    ' In the insert path, the key is assigned from the raw cell value, not from
                    ' the Val result used for the lookup.
                    If dt.Columns.Contains("ActionCode") Then
                        If Not IsDBNull(dt.Rows(Record)("ActionCode")) Then objModificationTypeMaster.ActionCode = dt.Rows(Record)("ActionCode")
                    Else
                        If Record = 0 Then cols.Append("ActionCode,")
                    End If


                    If dt.Columns.Contains("ActionName") Then
                        If Not IsDBNull(dt.Rows(Record)("ActionName")) Then objModificationTypeMaster.ActionName = dt.Rows(Record)("ActionName")
                    Else
                        If Record = 0 Then cols.Append("ActionName,")
                    End If



                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(Record)("CreationDate")) Then objModificationTypeMaster.CreationDate = dt.Rows(Record)("CreationDate")
                    Else
                        If Record = 0 Then cols.Append("CreationDate,")
                    End If


                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(Record)("CreatedbyUser")) Then objModificationTypeMaster.CreatedbyUser = dt.Rows(Record)("CreatedbyUser")
                    Else
                        If Record = 0 Then cols.Append("CreatedbyUser,")
                    End If


                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(Record)("ModifiedDate")) Then objModificationTypeMaster.ModifiedDate = dt.Rows(Record)("ModifiedDate")
                    Else
                        If Record = 0 Then cols.Append("ModifiedDate,")
                    End If


                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(Record)("ModifiedbyUser")) Then objModificationTypeMaster.ModifiedbyUser = dt.Rows(Record)("ModifiedbyUser")
                    Else
                        If Record = 0 Then cols.Append("ModifiedbyUser,")
                    End If


                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(Record)("IsActive")) Then objModificationTypeMaster.IsActive = dt.Rows(Record)("IsActive")
                    Else
                        If Record = 0 Then cols.Append("IsActive,")
                    End If


                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(Record)("Abbreviation")) Then objModificationTypeMaster.Abbreviation = dt.Rows(Record)("Abbreviation")
                    Else
                        If Record = 0 Then cols.Append("Abbreviation,")
                    End If

                    ' On row 0 this handler runs when the first row is new; the missing columns
                    ' have just been collected here, because the lookup threw before any were
                    ' appended above.
                    If Record = 0 Then WriteErrorDescription(cols, TableName, con, trans, TransDateTime)
                    objModificationTypeMaster.Update()
                End Try
                ' The commit is reached only after the update or the insert succeeded. Clearing
                ' trans afterwards keeps the outer handler from rolling back a transaction that is
                ' already finished.
                trans.Commit()
                trans = Nothing

            Next
            Return True
        Catch ex As Exception
            ' The error is logged with no transaction, so the log entry is not lost by the
            ' rollback that follows. It is logged under ErrorType.Master.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, TableName, FormatErrorMessage(ex), TransDateTime)
            ' Rolls back only the row whose transaction is still open. Earlier rows are already
            ' committed.
            If Not trans Is Nothing Then trans.Rollback()
            ' Shows the message and returns False, so the caller learns of the failure from the
            ' return value and the table, not from an exception.
            XtraMessageBox.Show(FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
#End Region


#Region "Transaction Datas"


#Region "Product Modifier"


    ''' <summary>
    ''' Upserts each row of dt into ProductModifierHeader keyed by ModifierId, using the same
    ''' per-row transaction, lookup, update-or-insert and missing-column steps as the action type
    ''' import. Only MainProductCode, LastModifiedUser and LastModifiedDate are copied onto an
    ''' existing header.
    ''' </summary>
    Private Function ProductModifierHeaderImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim Record As Integer
        Dim cols As New Text.StringBuilder
        Dim objModType As Data4Sql.ProductModifierHeader
        Dim TableName As String = "ProductModifierHeader"
        Try

            For Record = 0 To dt.Rows.Count - 1

                ' A new transaction per row, so headers already saved remain when a later row
                ' fails.
                trans = con.BeginTransaction
                Try

                    ' The key is parsed with Val, so a cell of "7" looks up ModifierId=7. A table
                    ' with no ModifierId column throws here and ends the import with False.
                    objModType = New Data4Sql.ProductModifierHeader("ModifierId=" & Val(dt.Rows(Record)("ModifierId")), con, trans, True)


                    If dt.Columns.Contains("MainProductCode") Then
                        If Not IsDBNull(dt.Rows(Record)("MainProductCode")) Then objModType.MainProductCode = dt.Rows(Record)("MainProductCode")
                    Else
                        If Record = 0 Then cols.Append("MainProductCode,")
                    End If

                    If dt.Columns.Contains("LastModifiedUser") Then
                        If Not IsDBNull(dt.Rows(Record)("LastModifiedUser")) Then objModType.LastModifiedUser = dt.Rows(Record)("LastModifiedUser")
                    Else
                        If Record = 0 Then cols.Append("LastModifiedUser,")
                    End If

                    If dt.Columns.Contains("LastModifiedDate") Then
                        If Not IsDBNull(dt.Rows(Record)("LastModifiedDate")) Then objModType.LastModifiedDate = dt.Rows(Record)("LastModifiedDate")
                    Else
                        If Record = 0 Then cols.Append("LastModifiedDate,")
                    End If


                    ' The missing-column report is written once, in row 0's transaction, when row
                    ' 0 is an existing header.
                    If Record = 0 Then WriteErrorDescription(cols, TableName, con, trans, TransDateTime)
                    objModType.Update()
                Catch ex As ProductModifierHeaderNotFoundException

                    ' The header was not found, so a new one is created on the current
                    ' transaction, taking ModifierId from the row.
                    objModType = New Data4Sql.ProductModifierHeader(con, trans)
                    If dt.Columns.Contains("ModifierId") Then
                        If Not IsDBNull(dt.Rows(Record)("ModifierId")) Then objModType.ModifierId = dt.Rows(Record)("ModifierId")
                    Else
                        If Record = 0 Then cols.Append("ModifierId,")
                    End If


                    If dt.Columns.Contains("MainProductCode") Then
                        If Not IsDBNull(dt.Rows(Record)("MainProductCode")) Then objModType.MainProductCode = dt.Rows(Record)("MainProductCode")
                    Else
                        If Record = 0 Then cols.Append("MainProductCode,")
                    End If

                    If dt.Columns.Contains("LastModifiedUser") Then
                        If Not IsDBNull(dt.Rows(Record)("LastModifiedUser")) Then objModType.LastModifiedUser = dt.Rows(Record)("LastModifiedUser")
                    Else
                        If Record = 0 Then cols.Append("LastModifiedUser,")
                    End If

                    If dt.Columns.Contains("LastModifiedDate") Then
                        If Not IsDBNull(dt.Rows(Record)("LastModifiedDate")) Then objModType.LastModifiedDate = dt.Rows(Record)("LastModifiedDate")
                    Else
                        If Record = 0 Then cols.Append("LastModifiedDate,")
                    End If

                    If Record = 0 Then WriteErrorDescription(cols, TableName, con, trans, TransDateTime)
                    objModType.Update()
                End Try
                ' Commits this row and clears trans, so a failure in a later row rolls back only
                ' that later row.
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' A failure is logged, the open row is rolled back, the message is shown and False is
            ' returned.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, TableName, FormatErrorMessage(ex), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            XtraMessageBox.Show(FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Replaces the detail lines of every ModifierId found in dt. Unlike the two upserts above, all
    ''' deletes and inserts share one transaction, so any failure undoes the whole table, deletes
    ''' included.
    ''' </summary>
    Private Function ProductModifierDetailImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim Record As Integer
        Dim cols As New Text.StringBuilder
        Dim objModType As Data4Sql.ProductModifierDetail
        Dim TableName As String = "ProductModifierDetail"
        Try

            ' One transaction is opened here for the whole table and is committed only after the
            ' last row is written.
            trans = con.BeginTransaction
            If dt.Columns.Contains("ModifierId") Then
                ' ToTable(True, "ModifierId") gives the distinct ids. For example, rows with ids
                ' 5, 5 and 7 cause two deletes, for 5 and 7, followed by three inserts.
                For Each idRow As DataRow In dt.DefaultView.ToTable(True, "ModifierId").Rows
                    ' A DBNull id causes no delete. Any row with that id is still inserted below.
                    If Not IsDBNull(idRow("ModifierId")) Then Util.ExecuteQryNSP(con, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, "Delete From ProductModifierDetail where ModifierID=" & Val(idRow("ModifierId")), Nothing, Nothing)
                Next
            Else
                Util.ExecuteQryNSP(con, CmdType.Text, ExecuteMode.ExecuteNonQuery, trans, "Delete From ProductModifierDetail where ModifierID=" & Val(dt.Columns.Contains("ModifierId")), Nothing, Nothing)
            End If

            ' Every row is inserted as a new detail record. No existing record is looked up,
            ' because the old lines for these ids were removed above.
            For Record = 0 To dt.Rows.Count - 1


                ' A fresh detail object is created for each row on the shared transaction.
                objModType = New Data4Sql.ProductModifierDetail(con, trans)
                If dt.Columns.Contains("ModifierId") Then
                    If Not IsDBNull(dt.Rows(Record)("ModifierId")) Then objModType.ModifierID = dt.Rows(Record)("ModifierId")
                Else
                    If Record = 0 Then cols.Append("ModifierId,")
                End If

                If dt.Columns.Contains("ActionCode") Then
                    If Not IsDBNull(dt.Rows(Record)("ActionCode")) Then objModType.ActionCode = dt.Rows(Record)("ActionCode")
                Else
                    If Record = 0 Then cols.Append("ActionCode,")
                End If


                If dt.Columns.Contains("ProductCode") Then
                    If Not IsDBNull(dt.Rows(Record)("ProductCode")) Then objModType.ProductCode = dt.Rows(Record)("ProductCode")
                Else
                    If Record = 0 Then cols.Append("ProductCode,")
                End If


                If dt.Columns.Contains("Rate") Then
                    If Not IsDBNull(dt.Rows(Record)("Rate")) Then objModType.Rate = dt.Rows(Record)("Rate")
                Else
                    If Record = 0 Then cols.Append("Rate,")
                End If

                If dt.Columns.Contains("CreatedbyUser") Then
                    If Not IsDBNull(dt.Rows(Record)("CreatedbyUser")) Then objModType.CreatedbyUser = dt.Rows(Record)("CreatedbyUser")
                Else
                    If Record = 0 Then cols.Append("CreatedbyUser,")
                End If


                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(Record)("ModifiedDate")) Then objModType.ModifiedDate = dt.Rows(Record)("ModifiedDate")
                Else
                    If Record = 0 Then cols.Append("ModifiedDate,")
                End If


                If dt.Columns.Contains("ModifiedbyUser") Then
                    If Not IsDBNull(dt.Rows(Record)("ModifiedbyUser")) Then objModType.ModifiedbyUser = dt.Rows(Record)("ModifiedbyUser")
                Else
                    If Record = 0 Then cols.Append("ModifiedbyUser,")
                End If

                If dt.Columns.Contains("CreationDate") Then
                    If Not IsDBNull(dt.Rows(Record)("CreationDate")) Then objModType.CreationDate = dt.Rows(Record)("CreationDate")
                Else
                    If Record = 0 Then cols.Append("CreationDate,")
                End If

                ' Missing detail columns are logged once, before the first row is saved, inside
                ' the same transaction, so a later rollback also removes that log entry.
                If Record = 0 Then WriteErrorDescription(cols, TableName, con, trans, TransDateTime)
                ' An exception from any row skips the commit and jumps to the handler, which rolls
                ' back everything done in this call.
                objModType.Update()
            Next
            ' Commits all deletes and inserts together. Clearing trans afterwards stops the
            ' handler from rolling back a completed transaction.
            trans.Commit()
            trans = Nothing
            Return True
        Catch ex As Exception
            ' The error is logged without a transaction, so the entry survives the rollback of the
            ' whole table on the next line.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, TableName, FormatErrorMessage(ex), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            XtraMessageBox.Show(FormatErrorMessage(ex), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function


#End Region

#End Region
#End Region
End Class
