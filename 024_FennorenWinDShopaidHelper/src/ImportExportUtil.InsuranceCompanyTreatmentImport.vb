' Copies rows from DataTables into the insurance company master and the insurance treatment
' master, one database transaction per row. Both importers follow the same pattern. They find or
' create the record by its key, copy over each column that is present and not null, and record
' once, on the first row, which expected columns the source table lacks. Each row is committed as
' it finishes, so rows processed before a failure stay saved. Any failure rolls back the open row,
' writes a detailed message to the sync error log and makes the importer return False.
Imports System
Imports System.Text
Imports System.Management
Imports System.Timers
Imports NZipLib.Checksums
Imports NZipLib.Core
Imports NZipLib.Zip
Imports System.Data
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.CalcEngine
Imports System.Security.Cryptography
Imports Fennoren.DShopaid.DAObjects


Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Upserts one insurance company per DataTable row, keyed on InsuranceCompanycode, and returns
    ''' True once every row is committed. An empty table returns True without opening a transaction.
    ''' The incoming Trans argument is replaced by a new transaction on con for each row, so
    ''' whatever transaction the caller passes in is not used for the row work. The table must have
    ''' an InsuranceCompanycode column; without it the row indexer throws and the method returns
    ''' False.
    ''' </summary>
    Private Function InsuranceCompanyImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal Trans As IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean

        ' Collects the names of expected columns absent from dt, each followed by a comma, e.g.
        ' "Email,OldCode,". It is filled only while processing row 0, because every row of a
        ' DataTable shares the same columns.
        Dim colList As New StringBuilder
        ' Label passed to both the missing-column report and the error log to identify which
        ' master failed.
        Dim TableName As String = "InsuranceCompany Master"
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                ' Each row gets its own transaction, which is committed at the end of the
                ' iteration. A failure therefore undoes only the current row and leaves earlier
                ' rows saved.
                Trans = con.BeginTransaction
                Dim Insurance As Fennoren.DShopaid.Data4Sql.InsuranceCompany
                Try
                    ' The lookup filter is built from Val of the code, so the key is always
                    ' numeric. For example, "12A" becomes 12, and text with no leading digits
                    ' becomes 0.
                    Insurance = New Fennoren.DShopaid.Data4Sql.InsuranceCompany("InsuranceCompanycode = " & Val(dt.Rows(i)("InsuranceCompanycode")), con, Trans, False)
                Catch ex As Fennoren.DShopaid.InsuranceCompanyNotFoundException
                    ' Reached only when the lookup raises InsuranceCompanyNotFoundException. A
                    ' fresh record is created in the same transaction and given the numeric code,
                    ' so the Update below inserts rather than modifies.
                    Insurance = New Fennoren.DShopaid.Data4Sql.InsuranceCompany(con, Trans)
                    Insurance.InsuranceCompanycode = Val(dt.Rows(i)("InsuranceCompanycode"))
                End Try

                ' Every field uses the same rule. A present, non-null value overwrites the
                ' property, and a DBNull leaves the loaded or default value untouched. An absent
                ' column is noted only on row 0.
                If dt.Columns.Contains("InsuranceAbbreviation") Then
                    If Not IsDBNull(dt.Rows(i)("InsuranceAbbreviation")) Then
                        Insurance.InsuranceAbbreviation = dt.Rows(i)("InsuranceAbbreviation")
                    End If
                Else
                    ' Restricting the append to row 0 stops the same column name from being listed
                    ' once per row.
                    If i = 0 Then
                        colList.Append("InsuranceAbbreviation,")
                    End If
                End If

                If dt.Columns.Contains("InsuranceCompanyname") Then
                    If Not IsDBNull(dt.Rows(i)("InsuranceCompanyname")) Then
                        Insurance.InsuranceCompanyname = dt.Rows(i)("InsuranceCompanyname")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("InsuranceCompanyname,")
                    End If
                End If

                If dt.Columns.Contains("Address1") Then
                    If Not IsDBNull(dt.Rows(i)("Address1")) Then
                        Insurance.Address1 = dt.Rows(i)("Address1")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Address1,")
                    End If
                End If

                If dt.Columns.Contains("Address2") Then
                    If Not IsDBNull(dt.Rows(i)("Address2")) Then
                        Insurance.Address2 = dt.Rows(i)("Address2")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Address2,")
                    End If
                End If

                If dt.Columns.Contains("Address3") Then
                    If Not IsDBNull(dt.Rows(i)("Address3")) Then
                        Insurance.Address3 = dt.Rows(i)("Address3")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Address3,")
                    End If
                End If

                If dt.Columns.Contains("Citycode") Then
                    If Not IsDBNull(dt.Rows(i)("Citycode")) Then
                        ' Citycode goes through Val, so non-numeric text becomes 0 instead of
                        ' raising a conversion error.
                        Insurance.Citycode = Val(dt.Rows(i)("Citycode"))
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Citycode,")
                    End If
                End If

                If dt.Columns.Contains("StateCode") Then
                    If Not IsDBNull(dt.Rows(i)("StateCode")) Then
                        ' The StateCode column is stored in the State property, not a property
                        ' named StateCode.
                        Insurance.State = dt.Rows(i)("StateCode")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("StateCode,")
                    End If
                End If

                If dt.Columns.Contains("Contactperson") Then
                    If Not IsDBNull(dt.Rows(i)("Contactperson")) Then
                        Insurance.Contactperson = dt.Rows(i)("Contactperson")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Contactperson,")
                    End If
                End If

                If dt.Columns.Contains("Pincode") Then
                    If Not IsDBNull(dt.Rows(i)("Pincode")) Then
                        Insurance.Pincode = dt.Rows(i)("Pincode")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Pincode,")
                    End If
                End If

                If dt.Columns.Contains("Phone") Then
                    If Not IsDBNull(dt.Rows(i)("Phone")) Then
                        Insurance.Phone = dt.Rows(i)("Phone")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Phone,")
                    End If
                End If

                If dt.Columns.Contains("Email") Then
                    If Not IsDBNull(dt.Rows(i)("Email")) Then
                        Insurance.Email = dt.Rows(i)("Email")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Email,")
                    End If
                End If

                If dt.Columns.Contains("InsuranceCompanyURL") Then
                    If Not IsDBNull(dt.Rows(i)("InsuranceCompanyURL")) Then
                        Insurance.InsuranceCompanyURL = dt.Rows(i)("InsuranceCompanyURL")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("InsuranceCompanyURL,")
                    End If
                End If

                If dt.Columns.Contains("OldCode") Then
                    If Not IsDBNull(dt.Rows(i)("OldCode")) Then
                        Insurance.OldCode = dt.Rows(i)("OldCode")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("OldCode,")
                    End If
                End If

                If dt.Columns.Contains("CustomerCode") Then
                    If Not IsDBNull(dt.Rows(i)("CustomerCode")) Then
                        ' The CustomerCode column is converted with Val and stored in the Customer
                        ' property.
                        Insurance.Customer = Val(dt.Rows(i)("CustomerCode"))
                    End If
                Else
                    If i = 0 Then
                        colList.Append("CustomerCode,")
                    End If
                End If

                If dt.Columns.Contains("DefaultPayablePercentage") Then
                    If Not IsDBNull(dt.Rows(i)("DefaultPayablePercentage")) Then
                        Insurance.DefaultPayablePercentage = dt.Rows(i)("DefaultPayablePercentage")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("DefaultPayablePercentage,")
                    End If
                End If

                If dt.Columns.Contains("RedemptionBasedOn") Then
                    If Not IsDBNull(dt.Rows(i)("RedemptionBasedOn")) Then
                        Insurance.RedemptionBasedOn = dt.Rows(i)("RedemptionBasedOn")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("RedemptionBasedOn,")
                    End If
                End If

                If dt.Columns.Contains("InsLicenseNo") Then
                    If Not IsDBNull(dt.Rows(i)("InsLicenseNo")) Then
                        Insurance.InsLicenseNo = dt.Rows(i)("InsLicenseNo")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("InsLicenseNo,")
                    End If
                End If

                If dt.Columns.Contains("ProcessedThroughTPA") Then
                    If Not IsDBNull(dt.Rows(i)("ProcessedThroughTPA")) Then
                        Insurance.ProcessedThroughTPA = dt.Rows(i)("ProcessedThroughTPA")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("ProcessedThroughTPA,")
                    End If
                End If

                If dt.Columns.Contains("TPACode") Then
                    If Not IsDBNull(dt.Rows(i)("TPACode")) Then
                        Insurance.TPACode = dt.Rows(i)("TPACode")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("TPACode,")
                    End If
                End If

                If dt.Columns.Contains("Createdby") Then
                    If Not IsDBNull(dt.Rows(i)("Createdby")) Then
                        ' Source column names differ from property names here: Createdby feeds
                        ' CreatedbyUser, and below CreatedDate feeds CreationDate and Modifiedby
                        ' feeds ModifiedbyUser.
                        Insurance.CreatedbyUser = dt.Rows(i)("Createdby")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Createdby,")
                    End If
                End If

                If dt.Columns.Contains("CreatedDate") Then
                    If Not IsDBNull(dt.Rows(i)("CreatedDate")) Then
                        Insurance.CreationDate = dt.Rows(i)("CreatedDate")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("CreatedDate,")
                    End If
                End If

                If dt.Columns.Contains("Modifiedby") Then
                    If Not IsDBNull(dt.Rows(i)("Modifiedby")) Then
                        Insurance.ModifiedbyUser = dt.Rows(i)("Modifiedby")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("Modifiedby,")
                    End If
                End If

                If dt.Columns.Contains("ModifiedDate") Then
                    If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                        Insurance.ModifiedDate = dt.Rows(i)("ModifiedDate")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("ModifiedDate,")
                    End If
                End If

                If dt.Columns.Contains("IsActive") Then
                    If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                        Insurance.isActive = dt.Rows(i)("IsActive")
                    End If
                Else
                    If i = 0 Then
                        colList.Append("IsActive,")
                    End If
                End If

                ' The missing-column report is written once, inside the first row's transaction
                ' and before that row is saved. If the first row later fails, the report is rolled
                ' back with it.
                If i = 0 Then
                    WriteErrorDescription(colList, TableName, con, Trans, TransDateTime)
                End If
                ' Update persists the record inside the row's transaction. Commit makes it
                ' permanent. Clearing Trans afterwards tells the handler below that no transaction
                ' is left open, so it does not roll back one that has already been committed.
                Insurance.Update()
                Trans.Commit()
                Trans = Nothing



            Next
            ' Reached only when every row has committed.
            Return True
        Catch ex As Exception
            ' Rolls back only the row in progress, since earlier rows were committed and Trans was
            ' cleared after each one.
            If Not Trans Is Nothing Then Trans.Rollback()
            ' The error is logged with no transaction, so the log entry is not part of the
            ' rolled-back row work.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Upserts insurance treatments, matching an existing record on both TreatmentCode and
    ''' TreatmentName. A row whose name differs from the stored one is therefore treated as new. As
    ''' in the company import, each row runs in its own transaction, the first row reports missing
    ''' columns, and any unexpected exception ends the run with False after logging.
    ''' </summary>
    Private Function TreatmentMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        ' Holds the missing-column names from row 0. Only one of the two branches below runs per
        ' row, so names are not appended twice.
        Dim colList As New StringBuilder
        Dim TableName As String = "Treatment"
        Try
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                ' The caller's transaction argument is overwritten with a new per-row transaction,
                ' just as in the company import.
                trans = con.BeginTransaction
                Dim treatment As Fennoren.DShopaid.Data4Sql.InsuranceTreatment
                Try
                    ' The filter combines the numeric code with the quoted name. Single quotes in
                    ' the name are doubled so the literal stays well formed; for example, O'Neil
                    ' is written as 'O''Neil'. The TreatmentCode and TreatmentName columns are
                    ' read here before any Contains check, so both must exist in dt.
                    treatment = New Fennoren.DShopaid.Data4Sql.InsuranceTreatment("TreatmentCode = " & Val(dt.Rows(i)("TreatmentCode")) & " AND TreatmentName='" & Replace(dt.Rows(i)("TreatmentName").ToString(), "'", "''") & "'", con, trans, True)

                    ' Existing-record path: fields are copied onto the loaded treatment and saved
                    ' with Update. Because all of this sits inside the Try, an
                    ' InsuranceTreatmentNotFoundException raised here, and not only by the
                    ' constructor, also sends control to the insert branch.
                    If dt.Columns.Contains("TreatmentCode") Then
                        If Not IsDBNull(dt.Rows(i)("TreatmentCode")) Then
                            treatment.TreatmentCode = Val(dt.Rows(i)("TreatmentCode"))
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("TreatmentCode,")
                        End If
                    End If

                    If dt.Columns.Contains("TreatmentName") Then
                        If Not IsDBNull(dt.Rows(i)("TreatmentName")) Then
                            treatment.TreatmentName = dt.Rows(i)("TreatmentName")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("TreatmentName,")
                        End If
                    End If

                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                            treatment.Abbreviation = dt.Rows(i)("Abbreviation")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("Abbreviation,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedDate")) Then
                            treatment.CreationDate = dt.Rows(i)("CreatedDate")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("CreatedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            treatment.IsActive = dt.Rows(i)("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("IsActive,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            treatment.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("Createdby") Then
                        If Not IsDBNull(dt.Rows(i)("Createdby")) Then
                            treatment.CreatedbyUser = dt.Rows(i)("Createdby")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("Createdby,")
                        End If
                    End If

                    If dt.Columns.Contains("Modifiedby") Then
                        If Not IsDBNull(dt.Rows(i)("Modifiedby")) Then
                            treatment.ModifiedbyUser = dt.Rows(i)("Modifiedby")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("Modifiedby,")
                        End If
                    End If

                    If i = 0 Then
                        WriteErrorDescription(colList, TableName, con, trans, TransDateTime)
                    End If
                    treatment.Update()

                Catch ex As Fennoren.DShopaid.InsuranceTreatmentNotFoundException
                    ' Insert path: a blank treatment is created in the same row transaction and
                    ' filled from the same columns with the same present-and-not-null rule.
                    treatment = New Fennoren.DShopaid.Data4Sql.InsuranceTreatment(con, trans)

                    If dt.Columns.Contains("TreatmentCode") Then
                        If Not IsDBNull(dt.Rows(i)("TreatmentCode")) Then
                            ' Unlike the lookup and the existing-record path, the code is assigned
                            ' here without Val. The property therefore receives the cell value as
                            ' stored in the DataTable.
                            treatment.TreatmentCode = dt.Rows(i)("TreatmentCode")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("TreatmentCode,")
                        End If
                    End If

                    If dt.Columns.Contains("TreatmentName") Then
                        If Not IsDBNull(dt.Rows(i)("TreatmentName")) Then
                            treatment.TreatmentName = dt.Rows(i)("TreatmentName")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("TreatmentName,")
                        End If
                    End If

                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                            treatment.Abbreviation = dt.Rows(i)("Abbreviation")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("Abbreviation,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedDate")) Then
                            treatment.CreationDate = dt.Rows(i)("CreatedDate")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("CreatedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            treatment.IsActive = dt.Rows(i)("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("IsActive,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            treatment.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("Createdby") Then
                        If Not IsDBNull(dt.Rows(i)("Createdby")) Then
                            treatment.CreatedbyUser = dt.Rows(i)("Createdby")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("Createdby,")
                        End If
                    End If

                    If dt.Columns.Contains("Modifiedby") Then
                        If Not IsDBNull(dt.Rows(i)("Modifiedby")) Then
                            treatment.ModifiedbyUser = dt.Rows(i)("Modifiedby")
                        End If
                    Else
                        If i = 0 Then
                            colList.Append("Modifiedby,")
                        End If
                    End If

                    ' Row 0 reports missing columns on this path too, inside the row's transaction
                    ' and before the new record is saved.
                    If i = 0 Then
                        WriteErrorDescription(colList, TableName, con, trans, TransDateTime)
                    End If
                    treatment.Update()
                End Try

                ' Commit runs after whichever branch handled the row. Clearing trans marks that
                ' nothing is left to roll back if a later row fails.
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Here the error is logged before the rollback, the reverse of the company import. The
            ' log call passes no transaction and still uses con while the row transaction is open.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, TableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' Only the uncommitted current row is undone; rows committed in earlier iterations
            ' remain in the database.
            If Not trans Is Nothing Then trans.Rollback()
            Return False
        End Try
    End Function
End Class
