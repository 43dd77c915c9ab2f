' Imports season and age-group master rows from a DataTable into the database, using one
' transaction per row. Each import method looks up the record by its numeric code. If the lookup
' succeeds, it overwrites the fields that have non-null values in the row. If the not-found
' exception is raised, it builds a new object, sets the code as well, and saves that instead.
' Columns absent from the table are collected into a comma-separated list while the first row is
' processed and passed to WriteErrorDescription. A failure stops the loop, rolls back only the
' current row, logs the error and returns False, while rows committed before it remain saved.
Imports System.Text
Imports System.Runtime.CompilerServices
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Xml.XPath

Partial Public Class ImportExportUtil
    ''' <summary>
    ''' Upserts every row of dt as a Season and returns True once all rows have committed. Returns
    ''' False after the first error that is not SeasonNotFoundException; rows before that error stay
    ''' committed and rows after it are never read.
    ''' </summary>
    Private Function SeasonImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        Dim j As Integer
        ' Collects the names of missing columns, each followed by a comma. For example, a table
        ' lacking Abbreviation and IsActive produces "Abbreviation,IsActive,".
        Dim sb As New StringBuilder
        ' The same name tags both the missing-column report and the error-log entry, so the two
        ' can be matched for this master.
        Dim masName As String = "SeasonMaster"
        Try
            ' An empty table skips the loop entirely and returns True without calling
            ' WriteErrorDescription.
            For j = 0 To dt.Rows.Count - 1
                ' Each row gets its own transaction, which replaces whatever trans was passed in.
                ' Because trans is ByVal, the caller's variable is left unchanged.
                trans = con.BeginTransaction

                Try
                    ' Val reads only the leading numeric part of the cell. For example, "012"
                    ' gives 12 and "7A" gives 7, producing the filter "SeasonCode=7". Text with no
                    ' leading digits gives 0.
                    Dim obj As New Season("SeasonCode=" & Val(dt.Rows(j)("SeasonCode")), con, trans, True)
                    ' Every column is optional. A present column holding DBNull leaves the loaded
                    ' value untouched, while an absent column is only noted for the report.
                    If dt.Columns.Contains("SeasonDescription") Then
                        If Not IsDBNull(dt.Rows(j)("SeasonDescription")) Then
                            obj.SeasonDescription = dt.Rows(j)("SeasonDescription")
                        End If
                    Else
                        ' All rows of a DataTable share one column set, so recording absences only
                        ' when j is 0 lists each missing name once rather than once per row.
                        If j = 0 Then
                            sb.Append("SeasonDescription,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(j)("Abbreviation")) Then
                            obj.Abbreviation = dt.Rows(j)("Abbreviation")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("Abbreviation,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedOn")) Then
                            obj.CreationDate = dt.Rows(j)("CreatedOn")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("CreatedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedBy")) Then
                            obj.CreatedbyUser = dt.Rows(j)("CreatedBy")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("CreatedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedOn")) Then
                            obj.ModifiedDate = dt.Rows(j)("ModifiedOn")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("ModifiedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedBy")) Then
                            obj.ModifiedbyUser = dt.Rows(j)("ModifiedBy")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("ModifiedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(j)("IsActive")) Then
                            obj.isActive = dt.Rows(j)("IsActive")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("IsActive,")
                        End If
                    End If
                    ' Runs after all seven column checks of the first row, so sb is complete by
                    ' then. It is passed the first row's transaction.
                    If j = 0 Then
                        WriteErrorDescription(sb, masName, con, trans, TransDateTime)
                    End If
                    ' The object was constructed on this row's connection and transaction, so the
                    ' save is committed or rolled back together with the row below.
                    obj.Update()
                Catch ag As SeasonNotFoundException
                    ' Reached only when SeasonNotFoundException is raised inside the Try block.
                    ' Any other exception bypasses this branch and ends the whole import in the
                    ' outer handler.
                    Dim obj As New Season(con, trans)
                    ' Unlike the update branch, the new record needs its key, so the code is
                    ' copied here from the raw cell value without Val.
                    If dt.Columns.Contains("SeasonCode") Then
                        If Not IsDBNull(dt.Rows(j)("SeasonCode")) Then
                            obj.SeasonCode = dt.Rows(j)("SeasonCode")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("SeasonCode,")
                        End If
                    End If
                    If dt.Columns.Contains("SeasonDescription") Then
                        If Not IsDBNull(dt.Rows(j)("SeasonDescription")) Then
                            obj.SeasonDescription = dt.Rows(j)("SeasonDescription")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("SeasonDescription,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(j)("Abbreviation")) Then
                            obj.Abbreviation = dt.Rows(j)("Abbreviation")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("Abbreviation,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedOn")) Then
                            obj.CreationDate = dt.Rows(j)("CreatedOn")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("CreatedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedBy")) Then
                            obj.CreatedbyUser = dt.Rows(j)("CreatedBy")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("CreatedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedOn")) Then
                            obj.ModifiedDate = dt.Rows(j)("ModifiedOn")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("ModifiedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedBy")) Then
                            obj.ModifiedbyUser = dt.Rows(j)("ModifiedBy")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("ModifiedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(j)("IsActive")) Then
                            obj.isActive = dt.Rows(j)("IsActive")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("IsActive,")
                        End If
                    End If
                    ' The same first-row rule applies in this branch, so a first row that is new
                    ' still produces the missing-column report.
                    If j = 0 Then
                        WriteErrorDescription(sb, masName, con, trans, TransDateTime)
                    End If
                    ' An exception raised here is not caught by the inner Try. It reaches the
                    ' outer handler, which rolls back this row.
                    obj.Update()
                End Try
                ' Commits the current row before the next iteration opens a new transaction on the
                ' same connection.
                trans.Commit()
                ' Clearing trans after the commit means the outer handler only ever rolls back a
                ' transaction that has not been committed.
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' The log entry is written with no transaction, so it does not depend on the row
            ' transaction rolled back just after it. The error is formatted in detailed form.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, masName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' trans is non-Nothing only when the failure happened between BeginTransaction and
            ' Commit of the current row.
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Works the same way as SeasonImport but for AgeGroup records. It is keyed on AgeGroupCode and
    ''' logged under AgeGroupMaster, and it sets an AgeGroupDescription instead of a
    ''' SeasonDescription.
    ''' </summary>
    Private Function AgeGroupImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        Dim j As Integer
        ' Holds the age-group columns that are absent, in the order they are checked, with
        ' AgeGroupCode noted only by the new-record branch.
        Dim sb As New StringBuilder
        Dim masName As String = "AgeGroupMaster"
        Try
            For j = 0 To dt.Rows.Count - 1
                ' As in SeasonImport, each row commits on its own, so a failure part way through
                ' leaves earlier age groups saved.
                trans = con.BeginTransaction
                Try
                    ' For example, a cell of "3" or "3.0" gives the filter "AgeGroupCode=3" after
                    ' Val, so differently formatted codes find the same record.
                    Dim obj As New AgeGroup("AgeGroupCode=" & Val(dt.Rows(j)("AgeGroupCode")), con, trans, True)
                    ' A DBNull cell keeps the loaded description instead of blanking it. An absent
                    ' column is reported once, on the first row.
                    If dt.Columns.Contains("AgeGroupDescription") Then
                        If Not IsDBNull(dt.Rows(j)("AgeGroupDescription")) Then
                            obj.AgeGroupDescription = dt.Rows(j)("AgeGroupDescription")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("AgeGroupDescription,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(j)("Abbreviation")) Then
                            obj.Abbreviation = dt.Rows(j)("Abbreviation")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("Abbreviation,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedOn")) Then
                            obj.CreationDate = dt.Rows(j)("CreatedOn")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("CreatedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedBy")) Then
                            obj.CreatedbyUser = dt.Rows(j)("CreatedBy")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("CreatedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedOn")) Then
                            obj.ModifiedDate = dt.Rows(j)("ModifiedOn")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("ModifiedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedBy")) Then
                            obj.ModifiedbyUser = dt.Rows(j)("ModifiedBy")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("ModifiedBy,")
                        End If
                    End If
                    ' IsActive is assigned from the cell as it stands, so the cell must convert to
                    ' the property's type; otherwise the row fails and the import stops.
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(j)("IsActive")) Then
                            obj.isActive = dt.Rows(j)("IsActive")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("IsActive,")
                        End If
                    End If
                    ' Reports the columns gathered from the first row within that row's
                    ' transaction before the record is saved.
                    If j = 0 Then
                        WriteErrorDescription(sb, masName, con, trans, TransDateTime)
                    End If
                    obj.Update()
                Catch ag As AgeGroupNotFoundException
                    ' The new object shares the row's connection and transaction, so its insert is
                    ' covered by the commit or rollback below.
                    Dim obj As New AgeGroup(con, trans)
                    ' The code cell is taken as is for the new record. If that column is absent or
                    ' null, the object is saved without an assigned code.
                    If dt.Columns.Contains("AgeGroupCode") Then
                        If Not IsDBNull(dt.Rows(j)("AgeGroupCode")) Then
                            obj.AgeGroupCode = dt.Rows(j)("AgeGroupCode")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("AgeGroupCode,")
                        End If
                    End If
                    If dt.Columns.Contains("AgeGroupDescription") Then
                        If Not IsDBNull(dt.Rows(j)("AgeGroupDescription")) Then
                            obj.AgeGroupDescription = dt.Rows(j)("AgeGroupDescription")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("AgeGroupDescription,")
                        End If
                    End If
                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(j)("Abbreviation")) Then
                            obj.Abbreviation = dt.Rows(j)("Abbreviation")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("Abbreviation,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedOn")) Then
                            obj.CreationDate = dt.Rows(j)("CreatedOn")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("CreatedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(j)("CreatedBy")) Then
                            obj.CreatedbyUser = dt.Rows(j)("CreatedBy")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("CreatedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedOn")) Then
                            obj.ModifiedDate = dt.Rows(j)("ModifiedOn")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("ModifiedOn,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(j)("ModifiedBy")) Then
                            obj.ModifiedbyUser = dt.Rows(j)("ModifiedBy")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("ModifiedBy,")
                        End If
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(j)("IsActive")) Then
                            obj.isActive = dt.Rows(j)("IsActive")
                        End If
                    Else
                        If j = 0 Then
                            sb.Append("IsActive,")
                        End If
                    End If
                    ' When the first row takes this branch, the report also lists AgeGroupCode if
                    ' that column is missing.
                    If j = 0 Then
                        WriteErrorDescription(sb, masName, con, trans, TransDateTime)
                    End If
                    obj.Update()
                End Try
                ' Commit and reset follow the same order as in SeasonImport, so a later failure
                ' cannot roll back this row.
                trans.Commit()
                trans = Nothing
            Next
            ' Reached only after every row has been upserted and committed.
            Return True
        Catch ex As Exception
            ' Logged under AgeGroupMaster, outside any transaction, before the current row is
            ' rolled back.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ImportExportUtil.ErrorType.Master, masName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' A failure right after a commit, with no transaction open, skips the rollback.
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            Return False
        End Try
    End Function
End Class
