' Imports master data from DataTables into the database as inserts or updates, one record per row:
' GiftCardTypeMasterImport handles gift card types and DoctorMasterImport handles doctors, both
' through Data4Sql entity classes. Each row gets its own transaction. The code looks the record up
' by its numeric code, copies every present, non-null column onto it and calls Update. When that
' path raises the type's not-found exception, a fresh entity is filled the same way and saved
' instead. Columns absent from the table are gathered while the first row is handled and reported
' once through WriteErrorDescription. Any other error stops the import, goes to the sync error
' log, rolls back only the row in progress and returns False, leaving earlier rows committed.
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data.SqlClient
Imports Fennoren.DShopaid
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Net.Mail

Partial Public Class ImportExportUtil

#Region "Import"
#Region "Masters"


    ''' <summary>
    ''' Writes each row of dt to the gift card type master and returns True once every row is
    ''' committed. The trans argument is replaced by a new transaction for each row, so the value
    ''' passed in is never used, and con must already be open for BeginTransaction to succeed.
    ''' </summary>
    Private Function GiftCardTypeMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        ' Declared outside the Try so the not-found Catch can replace it with a new, unloaded
        ' entity.
        Dim gct As Data4Sql.GiftCardType
        Dim TableName As String = "GiftCardTypeMaster"
        ' Holds the names of expected columns that dt lacks, each followed by a comma, for example
        ' "CreationDate,isactive," when both are missing. It is only filled while i is 0, because
        ' every row shares the table's schema.
        Dim colNames As New StringBuilder()
        Dim i As Integer
        ' The outer Try wraps the whole loop, so the first error it catches ends processing of all
        ' remaining rows.
        Try
            ' An empty table skips the loop, writes no missing-column report and still returns
            ' True.
            For i = 0 To dt.Rows.Count - 1
                ' Because each row has its own transaction, a failure on row n leaves rows 0 to
                ' n-1 saved.
                trans = con.BeginTransaction()
                Try
                    ' Val turns the code into a number before it goes into the lookup filter, so
                    ' "7" and "007" both give "GCTypecode=7", and "12A" becomes 12. This read
                    ' happens before the Contains check below, so a table without a GCTypecode
                    ' column fails here and ends the import through the outer Catch.
                    gct = New Data4Sql.GiftCardType("GCTypecode=" & Val(dt.Rows(i)("GCTypecode")), con, trans, True)
                    ' Each block below keeps one rule: a present, non-null value overwrites the
                    ' property, DBNull leaves the value loaded from the database untouched, and a
                    ' missing column is only noted for the report.
                    If dt.Columns.Contains("GCTypecode") Then
                        If Not IsDBNull(dt.Rows(i)("GCTypecode")) Then
                            gct.GCTypeCode = dt.Rows(i)("GCTypecode")
                        End If
                    Else
                        ' Without the i = 0 guard, every row would append the same missing names
                        ' again.
                        If i = 0 Then
                            colNames.Append("GCTypecode,")
                        End If
                    End If
                    If dt.Columns.Contains("GCTypename") Then
                        If Not IsDBNull(dt.Rows(i)("GCTypename")) Then
                            gct.GCTypeName = dt.Rows(i)("GCTypename")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("GCTypename,")
                        End If
                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            gct.CreationDate = dt.Rows(i)("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                            gct.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            gct.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("ModifiedDate,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                            gct.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("ModifiedbyUser,")
                        End If
                    End If
                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(i)("isactive")) Then
                            gct.isActive = dt.Rows(i)("isactive")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("isactive,")
                        End If
                    End If
                    ' The missing-column report is written once, inside row 0's transaction, so it
                    ' is committed or rolled back together with that row.
                    If i = 0 Then
                        WriteErrorDescription(colNames, TableName, con, trans, TransDateTime)
                    End If

                    ' Saves the loaded record with the copied values. A
                    ' GiftCardTypeNotFoundException raised anywhere in this Try, including here,
                    ' moves the row to the insert branch below.
                    gct.Update()
                Catch ex As GiftCardTypeNotFoundException
                    ' Insert branch: a new entity on the same row transaction. Properties left
                    ' unset by DBNull or missing columns keep whatever the class gives a new
                    ' instance.
                    gct = New Data4Sql.GiftCardType(con, trans)
                    ' The same checks as above are repeated so a new record receives the full row.
                    ' colNames still only grows while i is 0.
                    If dt.Columns.Contains("GCTypecode") Then
                        If Not IsDBNull(dt.Rows(i)("GCTypecode")) Then
                            gct.GCTypeCode = dt.Rows(i)("GCTypecode")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("GCTypecode,")
                        End If
                    End If
                    If dt.Columns.Contains("GCTypename") Then
                        If Not IsDBNull(dt.Rows(i)("GCTypename")) Then
                            gct.GCTypeName = dt.Rows(i)("GCTypename")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("GCTypename,")
                        End If
                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            gct.CreationDate = dt.Rows(i)("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                            gct.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            gct.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("ModifiedDate,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                            gct.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("ModifiedbyUser,")
                        End If
                    End If
                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(i)("isactive")) Then
                            gct.isActive = dt.Rows(i)("isactive")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("isactive,")
                        End If
                    End If


                    ' When row 0 takes this branch, the missing-column report is written here
                    ' instead of above.
                    If i = 0 Then
                        WriteErrorDescription(colNames, TableName, con, trans, TransDateTime)
                    End If

                    ' An exception thrown inside this Catch block is not handled by the inner Try,
                    ' so it reaches the outer Catch and ends the import.
                    gct.Update()
                End Try
                ' Both branches reach this point once the row is stored, which makes that row
                ' permanent before the next one starts.
                trans.Commit()
                ' Clearing trans tells the outer Catch there is no open transaction to roll back
                ' if the next BeginTransaction fails.
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Any failure other than the not-found exception lands here, including errors thrown
            ' inside the insert branch. The detailed message is logged under ErrorType.Master with
            ' this table name, passing Nothing as the transaction.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' Only the row in progress is undone. Rows committed in earlier iterations stay in the
            ' database.
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            ' False tells the caller that the import stopped early. It does not say how many rows
            ' were saved before the failure.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes each row of dt to the doctor master with the same per-row transaction,
    ''' lookup-then-insert flow and missing-column reporting as GiftCardTypeMasterImport. The two
    ''' branches differ in one way: only the insert branch reads LicenseNo.
    ''' </summary>
    Private Function DoctorMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As DateTime = Nothing) As Boolean
        Dim doc As Data4Sql.Doctor
        Dim TableName As String = "DoctorMaster"
        ' Collects the comma-terminated names of missing columns while the first row is handled,
        ' for the single report written at row 0.
        Dim colNames As New StringBuilder()
        Dim i As Integer
        Try
            For i = 0 To dt.Rows.Count - 1
                ' A fresh transaction for every row, which replaces the trans argument. A failure
                ' later on keeps the doctors already committed.
                trans = con.BeginTransaction()
                Try
                    ' Looks the doctor up by Val of DoctorCode, so "105" and "0105" both give the
                    ' filter "DoctorCode=105". A DoctorNotFoundException raised anywhere in this
                    ' Try switches the row to the insert branch.
                    doc = New Data4Sql.Doctor("DoctorCode=" & Val(dt.Rows(i)("DoctorCode")), con, trans, True)
                    ' Same rule as the gift card import: DBNull keeps the loaded value, and a
                    ' missing column is noted once, on row 0.
                    If dt.Columns.Contains("DoctorCode") Then
                        If Not IsDBNull(dt.Rows(i)("DoctorCode")) Then
                            doc.DoctorCode = dt.Rows(i)("DoctorCode")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("DoctorCode,")
                        End If
                    End If
                    If dt.Columns.Contains("DoctorName") Then
                        If Not IsDBNull(dt.Rows(i)("DoctorName")) Then
                            doc.DoctorName = dt.Rows(i)("DoctorName")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("DoctorName,")
                        End If
                    End If
                    ' The address, pincode, city and email columns follow the same copy-or-report
                    ' rule, one block per column.
                    If dt.Columns.Contains("CAddress1") Then
                        If Not IsDBNull(dt.Rows(i)("CAddress1")) Then
                            doc.CAddress1 = dt.Rows(i)("CAddress1")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CAddress1,")
                        End If
                    End If
                    If dt.Columns.Contains("CAddress2") Then
                        If Not IsDBNull(dt.Rows(i)("CAddress2")) Then
                            doc.CAddress2 = dt.Rows(i)("CAddress2")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CAddress2,")
                        End If
                    End If
                    If dt.Columns.Contains("CAddress3") Then
                        If Not IsDBNull(dt.Rows(i)("CAddress3")) Then
                            doc.CAddress3 = dt.Rows(i)("CAddress3")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CAddress3,")
                        End If
                    End If

                    If dt.Columns.Contains("CPincode") Then
                        If Not IsDBNull(dt.Rows(i)("CPincode")) Then
                            doc.CPincode = dt.Rows(i)("CPincode")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CPincode,")
                        End If
                    End If
                    If dt.Columns.Contains("Ccity") Then
                        If Not IsDBNull(dt.Rows(i)("Ccity")) Then
                            doc.Ccity = dt.Rows(i)("Ccity")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("Ccity,")
                        End If
                    End If
                    If dt.Columns.Contains("CEmail") Then
                        If Not IsDBNull(dt.Rows(i)("CEmail")) Then
                            doc.CEmail = dt.Rows(i)("CEmail")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CEmail,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            doc.CreationDate = dt.Rows(i)("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                            doc.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            doc.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("ModifiedDate,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                            doc.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("ModifiedbyUser,")
                        End If
                    End If
                    ' The update branch ends at isactive. LicenseNo is not read here, so an
                    ' existing doctor's licence number is left as stored.
                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(i)("isactive")) Then
                            doc.IsActive = dt.Rows(i)("isactive")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("isactive,")
                        End If
                    End If
                    ' Row 0's report built in this branch never mentions LicenseNo, so a missing
                    ' LicenseNo column is reported only when row 0 is a new doctor.
                    If i = 0 Then
                        WriteErrorDescription(colNames, TableName, con, trans, TransDateTime)
                    End If
                    ' Saves the existing doctor inside the row transaction. A
                    ' DoctorNotFoundException from here also falls into the insert branch.
                    doc.Update()
                Catch ex As DoctorNotFoundException
                    ' Insert branch for a doctor that was not found. It fills the same fields as
                    ' the update branch, plus LicenseNo.
                    doc = New Data4Sql.Doctor(con, trans)
                    If dt.Columns.Contains("DoctorCode") Then
                        If Not IsDBNull(dt.Rows(i)("DoctorCode")) Then
                            doc.DoctorCode = dt.Rows(i)("DoctorCode")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("DoctorCode,")
                        End If
                    End If
                    If dt.Columns.Contains("DoctorName") Then
                        If Not IsDBNull(dt.Rows(i)("DoctorName")) Then
                            doc.DoctorName = dt.Rows(i)("DoctorName")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("DoctorName,")
                        End If
                    End If
                    If dt.Columns.Contains("CAddress1") Then
                        If Not IsDBNull(dt.Rows(i)("CAddress1")) Then
                            doc.CAddress1 = dt.Rows(i)("CAddress1")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CAddress1,")
                        End If
                    End If
                    If dt.Columns.Contains("CAddress2") Then
                        If Not IsDBNull(dt.Rows(i)("CAddress2")) Then
                            doc.CAddress2 = dt.Rows(i)("CAddress2")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CAddress2,")
                        End If
                    End If
                    If dt.Columns.Contains("CAddress3") Then
                        If Not IsDBNull(dt.Rows(i)("CAddress3")) Then
                            doc.CAddress3 = dt.Rows(i)("CAddress3")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CAddress3,")
                        End If
                    End If

                    If dt.Columns.Contains("CPincode") Then
                        If Not IsDBNull(dt.Rows(i)("CPincode")) Then
                            doc.CPincode = dt.Rows(i)("CPincode")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CPincode,")
                        End If
                    End If
                    If dt.Columns.Contains("Ccity") Then
                        If Not IsDBNull(dt.Rows(i)("Ccity")) Then
                            doc.Ccity = dt.Rows(i)("Ccity")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("Ccity,")
                        End If
                    End If
                    If dt.Columns.Contains("CEmail") Then
                        If Not IsDBNull(dt.Rows(i)("CEmail")) Then
                            doc.CEmail = dt.Rows(i)("CEmail")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CEmail,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            doc.CreationDate = dt.Rows(i)("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                            doc.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            doc.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("ModifiedDate,")
                        End If
                    End If
                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                            doc.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("ModifiedbyUser,")
                        End If
                    End If
                    If dt.Columns.Contains("isactive") Then
                        If Not IsDBNull(dt.Rows(i)("isactive")) Then
                            doc.IsActive = dt.Rows(i)("isactive")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("isactive,")
                        End If
                    End If
                    ' LicenseNo is set only on newly inserted doctors, and it keeps the new
                    ' entity's own value when the cell is DBNull.
                    If dt.Columns.Contains("LicenseNo") Then
                        If Not IsDBNull(dt.Rows(i)("LicenseNo")) Then
                            doc.LicenseNo = dt.Rows(i)("LicenseNo")
                        End If
                    Else
                        If i = 0 Then
                            colNames.Append("LicenseNo,")
                        End If
                    End If
                    ' Reached at row 0 only when that row needed an insert. The report then lists
                    ' LicenseNo if that column is missing.
                    If i = 0 Then
                        WriteErrorDescription(colNames, TableName, con, trans, TransDateTime)
                    End If

                    ' An exception from this save is outside the inner Try, so it aborts the
                    ' import through the outer Catch.
                    doc.Update()
                End Try
                ' Commits the current doctor before the loop moves on, whichever branch stored it.
                trans.Commit()
                ' Clearing trans keeps the outer Catch from rolling back a transaction that is
                ' already committed.
                trans = Nothing
            Next
            ' Reached only when every row, or none for an empty table, was stored without an
            ' unhandled error.
            Return True
        Catch ex As Exception
            ' Logs the detailed error under ErrorType.Master and DoctorMaster with no transaction,
            ' then the current row's transaction is rolled back. Earlier doctors remain committed.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            ' False means the loop stopped at the failing row, and rows after it were never
            ' attempted.
            Return False
        End Try
    End Function


#End Region
#End Region

End Class
