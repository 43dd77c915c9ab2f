' Imports rows of master data from DataTables into three insurance entities: networks, coverage
' groups and diagnoses. Each import function takes one table, loads the matching record by its
' code or starts a new one when the lookup throws its not-found exception, then copies the
' optional columns onto it. Each row is saved and committed in its own transaction opened on the
' given connection, so rows committed before a failure stay saved. On the first exception the open
' row transaction is rolled back, the error is written to the sync error log under the master's
' name, and False is returned. The caller's transaction is kept aside and is never rolled back or
' disposed here.
Imports System.Text
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.DShopaid
Imports System.Runtime.InteropServices
Imports Fennoren.Win.DShopaid.PrintSettings
Imports Fennoren.Win.ShopaidException
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports System.Web.Mail
Imports System.Web.UI.WebControls
Imports WsCreditCardValidator4Plutus.WsCreditCardValidator
Imports System.Web.Services.Protocols
Imports System.web
Imports Fennoren.CommonFileInfo
Imports System.Windows.Forms
Imports Fennoren.Win.DShopAid
Imports System.Data.SqlTypes
Imports FarPointCS = FarPoint.Win.Spread

Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Upserts one InsuranceNetwork per row of dt, keyed by NetworkCode. Returns True once every
    ''' row has committed, or False after logging the first failure; later rows are not processed.
    ''' </summary>
    Private Function NetworkImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, _
ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        ' Collects names of optional columns missing from dt. They are appended only while Finger
        ' is 0, so each name appears once with a trailing comma, e.g. "NetworkID,IsActive,".
        Dim Str As New StringBuilder
        Dim mastername As String = "Network Master"
        ' Trans is reused for each row's own transaction, so the passed-in one is kept here for
        ' the catch block to tell the two apart.
        Dim CallerTrans As IDbTransaction = Trans
        Dim nw As Fennoren.DShopaid.Data4Sql.InsuranceNetwork
        Try
            For Finger As Integer = 0 To dt.Rows.Count - 1
                ' One transaction per row means a later row's failure cannot undo rows already
                ' committed.
                Trans = con.BeginTransaction()
                Try
                    ' Val reads the leading number of the cell, so a cell of "42" gives the filter
                    ' "NetworkCode = 42". When nothing matches, the constructor throws the
                    ' not-found exception caught below.
                    nw = New Fennoren.DShopaid.Data4Sql.InsuranceNetwork("NetworkCode = " & Val(dt.Rows(Finger).Item("NetworkCode")), con, Trans, False)
                Catch ex As Fennoren.DShopaid.InsuranceNetworkNotFoundException
                    nw = New Fennoren.DShopaid.Data4Sql.InsuranceNetwork(con, Trans)
                    ' The new record's key comes from the same NetworkCode cell the failed lookup
                    ' searched for.
                    nw.NetworkCode = CInt(dt.Rows(Finger).Item("NetworkCode"))
                End Try
                ' Each optional column follows the same rule. If the column is absent, its name is
                ' recorded on the first row. If it is present but DBNull, the property keeps its
                ' loaded value, or the default for a new record. Otherwise the cell is converted
                ' with CStr, CInt, CDate or CBool, and a value that will not convert throws into
                ' the catch below.
                If dt.Columns.Contains("NetworkName") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("NetworkName")) Then
                        nw.NetworkName = CStr(dt.Rows(Finger).Item("NetworkName"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("NetworkName,")
                End If

                If dt.Columns.Contains("NetworkID") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("NetworkID")) Then
                        nw.NetworkID = CStr(dt.Rows(Finger).Item("NetworkID"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("NetworkID,")
                End If

                If dt.Columns.Contains("InsuranceCompanyCode") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("InsuranceCompanyCode")) Then
                        nw.InsuranceCompanyCode = CInt(dt.Rows(Finger).Item("InsuranceCompanyCode"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("InsuranceCompanyCode,")
                End If

                ' The source column names differ from the property names: CreatedBy maps to
                ' CreatedByUser, CreatedDate to CreationDate, and ModifiedBy to ModifiedByUser.
                If dt.Columns.Contains("CreatedBy") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("CreatedBy")) Then
                        nw.CreatedByUser = CStr(dt.Rows(Finger).Item("CreatedBy"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("CreatedBy,")
                End If

                If dt.Columns.Contains("CreatedDate") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("CreatedDate")) Then
                        nw.CreationDate = CDate(dt.Rows(Finger).Item("CreatedDate"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("CreatedDate,")
                End If

                If dt.Columns.Contains("ModifiedBy") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("ModifiedBy")) Then
                        nw.ModifiedByUser = CStr(dt.Rows(Finger).Item("ModifiedBy"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("ModifiedBy,")
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("ModifiedDate")) Then
                        nw.ModifiedDate = CDate(dt.Rows(Finger).Item("ModifiedDate"))
                    End If

                Else
                    If Finger = 0 Then Str.Append("ModifiedDate,")
                End If

                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("IsActive")) Then
                        nw.IsActive = CBool(dt.Rows(Finger).Item("IsActive"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("IsActive,")
                End If

                ' Writes the record through this row's transaction. The commit makes the row
                ' permanent before the next row opens its transaction.
                nw.Update()
                Trans.Commit()
            Next
            ' Reached only when every row has committed. An empty table returns True without
            ' opening any transaction.
            Return True
        Catch ex As Exception
            ' The Connection check skips rolling back a transaction that is already finished; a
            ' SqlClient transaction reports Connection as Nothing after Commit. For example, if
            ' BeginTransaction fails on row 3, Trans still holds row 2's committed transaction. If
            ' it fails on row 0, Trans is still CallerTrans and is left alone.
            If Trans IsNot CallerTrans AndAlso Trans.Connection IsNot Nothing Then Trans.Rollback()
            ' Only the per-row transaction is disposed; the caller's stays under the caller's
            ' ownership.
            If Trans IsNot CallerTrans Then Trans.Dispose()
            ' Records the failure as a Master error with the detailed exception text and the given
            ' TransDateTime, so the caller only needs to check the returned False.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, mastername, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Same per-row upsert as NetworkImport, for InsuranceCoverageGroup keyed by CoverageGroupCode,
    ''' with CoverageGroupName and Abbreviation as its own optional columns.
    ''' </summary>
    Private Function CoverageGroupImport(ByVal dt As DataTable, ByVal Transdate As String, _
    ByVal con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim Str As New StringBuilder
        Dim CoverageGroup As Fennoren.DShopaid.Data4Sql.InsuranceCoverageGroup
        ' The name under which failures of this import are written to the sync error log.
        Dim mastername As String = "CoverageGroup Master"
        Dim CallerTrans As IDbTransaction = Trans
        Try
            For Finger As Integer = 0 To dt.Rows.Count - 1
                Trans = con.BeginTransaction()
                Try
                    ' As in the network import, Val of a cell "15" builds the filter
                    ' "CoverageGroupCode = 15". A missing group raises the not-found exception
                    ' handled next.
                    CoverageGroup = New Fennoren.DShopaid.Data4Sql.InsuranceCoverageGroup("CoverageGroupCode = " & Val(dt.Rows(Finger).Item("CoverageGroupCode")), con, Trans, False)
                Catch ex As Fennoren.DShopaid.InsuranceCoverageGroupNotFoundException
                    CoverageGroup = New Fennoren.DShopaid.Data4Sql.InsuranceCoverageGroup(con, Trans)
                    ' Both the lookup and the new key go through Val, so a cell "15" yields key 15
                    ' in both places.
                    CoverageGroup.CoverageGroupCode = CInt(Val(dt.Rows(Finger).Item("CoverageGroupCode")))
                End Try
                If dt.Columns.Contains("CoverageGroupName") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("CoverageGroupName")) Then
                        CoverageGroup.CoverageGroupName = CStr(dt.Rows(Finger).Item("CoverageGroupName"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("CoverageGroupName,")
                End If

                ' Abbreviation follows the same absent, DBNull or convert rule as the other
                ' optional columns.
                If dt.Columns.Contains("Abbreviation") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("Abbreviation")) Then
                        CoverageGroup.Abbreviation = CStr(dt.Rows(Finger).Item("Abbreviation"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("Abbreviation,")
                End If


                If dt.Columns.Contains("CreatedBy") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("CreatedBy")) Then
                        CoverageGroup.CreatedByUser = CStr(dt.Rows(Finger).Item("CreatedBy"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("CreatedBy,")
                End If

                If dt.Columns.Contains("CreatedDate") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("CreatedDate")) Then
                        CoverageGroup.CreationDate = CDate(dt.Rows(Finger).Item("CreatedDate"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("CreatedDate,")
                End If

                If dt.Columns.Contains("ModifiedBy") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("ModifiedBy")) Then
                        CoverageGroup.ModifiedByUser = CStr(dt.Rows(Finger).Item("ModifiedBy"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("ModifiedBy,")
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("ModifiedDate")) Then
                        CoverageGroup.ModifiedDate = CDate(dt.Rows(Finger).Item("ModifiedDate"))
                    End If

                Else
                    If Finger = 0 Then Str.Append("ModifiedDate,")
                End If

                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("IsActive")) Then
                        CoverageGroup.IsActive = CBool(dt.Rows(Finger).Item("IsActive"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("IsActive,")
                End If

                ' Saves the group and commits its row transaction, so each group is independent of
                ' later rows.
                CoverageGroup.Update()
                Trans.Commit()
            Next
            Return True
        Catch ex As Exception
            ' Same cleanup as NetworkImport: the per-row transaction is rolled back only if it is
            ' still open, and is disposed only if it is not the caller's.
            If Trans IsNot CallerTrans AndAlso Trans.Connection IsNot Nothing Then Trans.Rollback()
            If Trans IsNot CallerTrans Then Trans.Dispose()
            ' Logs under "CoverageGroup Master" and reports failure through the False return.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, mastername, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Same per-row upsert pattern for InsuranceDiagnosis, keyed by a text DiagnosisCode rather
    ''' than a number, with description and treatment columns.
    ''' </summary>
    Private Function DiagnosisImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, _
ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim Str As New StringBuilder
        Dim mastername As String = "Diagnosis Master"
        Dim CallerTrans As IDbTransaction = Trans
        Dim Diag As Fennoren.DShopaid.Data4Sql.InsuranceDiagnosis
        Try
            For Finger As Integer = 0 To dt.Rows.Count - 1
                Trans = con.BeginTransaction()
                Try
                    ' The code is placed inside a quoted SQL literal with single quotes doubled,
                    ' so a code A'1 gives the filter DiagnosisCode='A''1' and stays one literal.
                    Diag = New Fennoren.DShopaid.Data4Sql.InsuranceDiagnosis("DiagnosisCode='" & Replace(dt.Rows(Finger).Item("DiagnosisCode").ToString(), "'", "''") & "'", con, Trans, False)
                Catch ex As Fennoren.DShopaid.InsuranceDiagnosisNotFoundException
                    Diag = New Fennoren.DShopaid.Data4Sql.InsuranceDiagnosis(con, Trans)
                    ' A new diagnosis takes the raw cell text as its key; the doubled quotes exist
                    ' only in the lookup filter.
                    Diag.DiagnosisCode = CStr(dt.Rows(Finger).Item("DiagnosisCode"))
                End Try
                If dt.Columns.Contains("LongDescription") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("LongDescription")) Then
                        Diag.LongDescription = CStr(dt.Rows(Finger).Item("LongDescription"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("LongDescription,")
                End If

                If dt.Columns.Contains("ShortDescription") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("ShortDescription")) Then
                        Diag.ShortDescription = CStr(dt.Rows(Finger).Item("ShortDescription"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("ShortDescription,")
                End If

                If dt.Columns.Contains("TreatmentCode") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("TreatmentCode")) Then
                        ' TreatmentCode is stored as an integer, so text that CInt cannot convert
                        ' fails the row and ends the import.
                        Diag.TreatmentCode = CInt(dt.Rows(Finger).Item("TreatmentCode"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("TreatmentCode,")
                End If

                If dt.Columns.Contains("CreatedBy") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("CreatedBy")) Then
                        Diag.CreatedByUser = CStr(dt.Rows(Finger).Item("CreatedBy"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("CreatedBy,")
                End If

                If dt.Columns.Contains("CreatedDate") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("CreatedDate")) Then
                        Diag.CreationDate = CDate(dt.Rows(Finger).Item("CreatedDate"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("CreatedDate,")
                End If

                If dt.Columns.Contains("ModifiedBy") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("ModifiedBy")) Then
                        Diag.ModifiedByUser = CStr(dt.Rows(Finger).Item("ModifiedBy"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("ModifiedBy,")
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("ModifiedDate")) Then
                        Diag.ModifiedDate = CDate(dt.Rows(Finger).Item("ModifiedDate"))
                    End If

                Else
                    If Finger = 0 Then Str.Append("ModifiedDate,")
                End If

                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(Finger).Item("IsActive")) Then
                        Diag.IsActive = CBool(dt.Rows(Finger).Item("IsActive"))
                    End If
                Else
                    If Finger = 0 Then Str.Append("IsActive,")
                End If

                ' Each diagnosis is saved and committed on its own before the next row begins.
                Diag.Update()
                Trans.Commit()
            Next
            Return True
        Catch ex As Exception
            ' With the SqlClient provider, a transaction that has already committed has no
            ' Connection, so only an open row transaction is rolled back.
            If Trans IsNot CallerTrans AndAlso Trans.Connection IsNot Nothing Then Trans.Rollback()
            If Trans IsNot CallerTrans Then Trans.Dispose()
            ' Logs under "Diagnosis Master". Rows committed before this point remain in the
            ' database.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, mastername, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            Return False
        End Try

    End Function

End Class
