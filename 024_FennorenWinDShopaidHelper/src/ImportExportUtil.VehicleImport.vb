' Imports DataTable rows into the vehicle master tables, using one database transaction per row.
' Each row's code is used to load an existing record, which is then updated. When the lookup
' throws the not-found exception, a new record is filled in and saved instead. Both routines copy
' only columns that exist and are not DBNull, collect the names of absent columns while handling
' the first row, and pass that list to WriteErrorDescription using the first row's transaction.
' Rows are committed one at a time, so a failure stops the loop, rolls back only the current row
' and leaves earlier rows saved; the routine then shows the error and returns False.
#Region "Imports"

Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports Fennoren.DShopaid
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql
Imports Microsoft.VisualBasic
Imports DevExpress.XtraEditors
Imports System.Text
Imports Fennoren.Win.ShopaidExceptions

#End Region


Partial Public Class ImportExportUtil

#Region "Import Routines"

#Region "Masters"

    ''' <summary>
    ''' Updates or inserts VehicleMaster records from dt. The trans argument is not used as passed:
    ''' every row replaces it with a new transaction from con, so con must already be open for
    ''' BeginTransaction to succeed.
    ''' </summary>
    Private Function VehicleImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, _
                                    ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        ' Holds the names of expected columns that dt lacks, each followed by a comma. It is
        ' filled only while i = 0, because a missing column is missing for every row. Example: a
        ' table without StartingKM and IsActive yields "StartingKM,IsActive,".
        Dim headerstring As New StringBuilder
        ' Table name passed to WriteErrorDescription so the missing-column list is reported
        ' against this master.
        Dim tablename As String = "VehicleMaster"
        Try

            ' An empty table skips the loop and returns True without opening a transaction or
            ' calling WriteErrorDescription.
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Each row gets its own transaction, so rows committed earlier survive a later
                ' failure. This same variable is the one the outer handler rolls back.
                trans = con.BeginTransaction
                Try
                    ' Looks up the existing vehicle with a filter built from Val of the code cell,
                    ' which reads leading digits and stops at the first non-numeric character:
                    ' "12AB" gives "VehicleCode=12" and "AB" gives "VehicleCode=0". VehicleCode is
                    ' read here without a column check, so a table lacking that column throws at
                    ' the first row straight into the outer handler rather than the not-found
                    ' branch.
                    Dim vehicleObj As New VehicleMaster("VehicleCode=" & Val(dt.Rows(i)("VehicleCode")), con, trans, True)

                    ' A present column with a DBNull cell leaves the loaded value unchanged, so
                    ' blank cells do not clear existing data on update.
                    If dt.Columns.Contains("VehicleName") Then
                        If Not IsDBNull(dt.Rows(i)("VehicleName")) Then
                            vehicleObj.VehicleName = dt.Rows(i)("VehicleName")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("VehicleName,")
                        End If
                    End If

                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                            ' The cell is copied as it is, so "12AB" and "AB" keep their text.
                            vehicleObj.Abbreviation = dt.Rows(i)("Abbreviation")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("Abbreviation,")
                        End If
                    End If

                    If dt.Columns.Contains("VehicleTypeCode") Then
                        If Not IsDBNull(dt.Rows(i)("VehicleTypeCode")) Then
                            ' The type code goes through Val like the key, so a non-numeric cell
                            ' such as "abc" is assigned as 0 instead of raising an error.
                            vehicleObj.VehicleTypeCode = Val(dt.Rows(i)("VehicleTypeCode"))
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("VehicleTypeCode,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesRepCode") Then
                        If Not IsDBNull(dt.Rows(i)("SalesRepCode")) Then
                            vehicleObj.SalesRepCode = dt.Rows(i)("SalesRepCode")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("SalesRepCode,")
                        End If
                    End If

                    If dt.Columns.Contains("StartingKM") Then
                        If Not IsDBNull(dt.Rows(i)("StartingKM")) Then
                            ' Cells such as StartingKM are assigned without explicit conversion.
                            ' If a value cannot become the property's type, the exception rolls
                            ' back this row in the outer handler and ends the import.
                            vehicleObj.StartingKM = dt.Rows(i)("StartingKM")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("StartingKM,")
                        End If
                    End If

                    If dt.Columns.Contains("EndingKM") Then
                        If Not IsDBNull(dt.Rows(i)("EndingKM")) Then
                            vehicleObj.EndingKM = dt.Rows(i)("EndingKM")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("EndingKM,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            vehicleObj.CreationDate = dt.Rows(i)("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            vehicleObj.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                            vehicleObj.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                            vehicleObj.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("ModifiedbyUser,")
                        End If
                    End If


                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            vehicleObj.IsActive = dt.Rows(i)("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("IsActive,")
                        End If
                    End If

                    ' Runs after every column check for the first row, so headerstring is complete
                    ' by then. It receives the first row's transaction and runs before that row's
                    ' Update.
                    If i = 0 Then
                        WriteErrorDescription(headerstring, tablename, con, trans, TransDateTime)
                    End If

                    ' The inner Catch also covers this call. Only a
                    ' VehicleMasterNotFoundException, from the constructor or from here, sends the
                    ' row to the insert branch; any other exception goes to the outer handler.
                    vehicleObj.Update()

                Catch ex1 As VehicleMasterNotFoundException
                    ' Insert branch: the row's transaction is still open, so the new record uses
                    ' the same connection and transaction and is committed with it below. At i = 0
                    ' headerstring is empty on entry, because the lookup throws before any column
                    ' is checked, so names are not listed twice.
                    Dim vehicleObj As New VehicleMaster(con, trans)
                    ' Unlike the update branch, the key is copied into the new object. Val turns
                    ' "12AB" into 12, matching the value used in the failed lookup.
                    If dt.Columns.Contains("VehicleCode") Then
                        If Not IsDBNull(dt.Rows(i)("VehicleCode")) Then
                            vehicleObj.VehicleCode = Val(dt.Rows(i)("VehicleCode"))
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("VehicleCode,")
                        End If
                    End If

                    If dt.Columns.Contains("VehicleName") Then
                        If Not IsDBNull(dt.Rows(i)("VehicleName")) Then
                            vehicleObj.VehicleName = dt.Rows(i)("VehicleName")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("VehicleName,")
                        End If
                    End If

                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                            vehicleObj.Abbreviation = dt.Rows(i)("Abbreviation")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("Abbreviation,")
                        End If
                    End If

                    If dt.Columns.Contains("VehicleTypeCode") Then
                        If Not IsDBNull(dt.Rows(i)("VehicleTypeCode")) Then
                            vehicleObj.VehicleTypeCode = Val(dt.Rows(i)("VehicleTypeCode"))
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("VehicleTypeCode,")
                        End If
                    End If

                    If dt.Columns.Contains("SalesRepCode") Then
                        If Not IsDBNull(dt.Rows(i)("SalesRepCode")) Then
                            vehicleObj.SalesRepCode = dt.Rows(i)("SalesRepCode")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("SalesRepCode,")
                        End If
                    End If

                    If dt.Columns.Contains("StartingKM") Then
                        If Not IsDBNull(dt.Rows(i)("StartingKM")) Then
                            vehicleObj.StartingKM = dt.Rows(i)("StartingKM")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("StartingKM,")
                        End If
                    End If

                    If dt.Columns.Contains("EndingKM") Then
                        If Not IsDBNull(dt.Rows(i)("EndingKM")) Then
                            vehicleObj.EndingKM = dt.Rows(i)("EndingKM")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("EndingKM,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            vehicleObj.CreationDate = dt.Rows(i)("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            vehicleObj.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                            vehicleObj.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                            vehicleObj.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("ModifiedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            vehicleObj.IsActive = dt.Rows(i)("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("IsActive,")
                        End If
                    End If

                    If i = 0 Then
                        WriteErrorDescription(headerstring, tablename, con, trans, TransDateTime)
                    End If

                    ' Saves the new record. An exception here is outside any inner handler and
                    ' reaches the outer Catch.
                    vehicleObj.Update()

                End Try
                ' Both branches reach this line. Committing here makes each row durable before the
                ' next BeginTransaction.
                trans.Commit()
                ' Clearing the reference stops the outer handler from calling Rollback on a
                ' transaction that was already committed, for example when the next
                ' BeginTransaction fails.
                trans = Nothing
            Next
            ' True means every row of dt was committed.
            Return True
        Catch ex As Exception
            ' Rolls back only the row in progress; rows committed in earlier iterations remain.
            If Not trans Is Nothing Then trans.Rollback()
            ' The error is shown to the user and then swallowed, so callers learn of the failure
            ' only through the False return.
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Description), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same per-row update-or-insert as VehicleImport, applied to VehicleType and keyed on
    ''' VehicleTypeCode, with fewer columns and an extra log call when the import fails.
    ''' </summary>
    Private Function VehicleTypeImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, _
                                    ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = #12:00:00 AM#) As Boolean
        Dim headerstring As New StringBuilder
        Dim tablename As String = "VehicleType"
        Try

            For i As Integer = 0 To dt.Rows.Count - 1
                ' A fresh transaction per row replaces the trans argument, as in VehicleImport.
                trans = con.BeginTransaction
                Try
                    ' Val of the key cell builds the filter, e.g. " 7 " gives "VehicleTypeCode=7".
                    ' A table without a VehicleTypeCode column fails here at row 0 and goes to the
                    ' outer handler.
                    Dim vehicletypeObj As New VehicleType("VehicleTypeCode=" & Val(dt.Rows(i)("VehicleTypeCode")), con, trans, True)

                    If dt.Columns.Contains("VehicleTypeName") Then
                        If Not IsDBNull(dt.Rows(i)("VehicleTypeName")) Then
                            vehicletypeObj.VehicleTypeName = dt.Rows(i)("VehicleTypeName")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("VehicleTypeName,")
                        End If
                    End If

                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                            ' Abbreviation is copied as it is, so "5X" keeps its text.
                            vehicletypeObj.Abbreviation = dt.Rows(i)("Abbreviation")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("Abbreviation,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            vehicletypeObj.CreationDate = dt.Rows(i)("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            vehicletypeObj.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                            vehicletypeObj.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                            vehicletypeObj.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("ModifiedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            vehicletypeObj.IsActive = dt.Rows(i)("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("IsActive,")
                        End If
                    End If

                    ' Reports missing VehicleType columns once, after the first row's checks,
                    ' using that row's transaction.
                    If i = 0 Then
                        WriteErrorDescription(headerstring, tablename, con, trans, TransDateTime)
                    End If

                    vehicletypeObj.Update()

                Catch ex1 As VehicleTypeNotFoundException

                    ' Reached when the code has no VehicleType record. The new object joins the
                    ' row's open transaction, so it commits or rolls back with that row.
                    Dim vehicletypeObj As New VehicleType(con, trans)
                    If dt.Columns.Contains("VehicleTypeCode") Then
                        If Not IsDBNull(dt.Rows(i)("VehicleTypeCode")) Then
                            ' The stored code comes from the same Val conversion as the lookup
                            ' filter, so the inserted row carries the code that was searched for.
                            vehicletypeObj.VehicleTypeCode = Val(dt.Rows(i)("VehicleTypeCode"))
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("VehicleTypeCode,")
                        End If
                    End If

                    If dt.Columns.Contains("VehicleTypeName") Then
                        If Not IsDBNull(dt.Rows(i)("VehicleTypeName")) Then
                            vehicletypeObj.VehicleTypeName = dt.Rows(i)("VehicleTypeName")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("VehicleTypeName,")
                        End If
                    End If

                    If dt.Columns.Contains("Abbreviation") Then
                        If Not IsDBNull(dt.Rows(i)("Abbreviation")) Then
                            vehicletypeObj.Abbreviation = dt.Rows(i)("Abbreviation")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("Abbreviation,")
                        End If
                    End If

                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i)("CreationDate")) Then
                            vehicletypeObj.CreationDate = dt.Rows(i)("CreationDate")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("CreationDate,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedDate")) Then
                            vehicletypeObj.ModifiedDate = dt.Rows(i)("ModifiedDate")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("ModifiedDate,")
                        End If
                    End If

                    If dt.Columns.Contains("CreatedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("CreatedbyUser")) Then
                            vehicletypeObj.CreatedbyUser = dt.Rows(i)("CreatedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("CreatedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("ModifiedbyUser") Then
                        If Not IsDBNull(dt.Rows(i)("ModifiedbyUser")) Then
                            vehicletypeObj.ModifiedbyUser = dt.Rows(i)("ModifiedbyUser")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("ModifiedbyUser,")
                        End If
                    End If

                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(i)("IsActive")) Then
                            vehicletypeObj.IsActive = dt.Rows(i)("IsActive")
                        End If
                    Else
                        If i = 0 Then
                            headerstring.Append("IsActive,")
                        End If
                    End If

                    If i = 0 Then
                        WriteErrorDescription(headerstring, tablename, con, trans, TransDateTime)
                    End If

                    vehicletypeObj.Update()

                End Try
                ' Per-row commit, as in VehicleImport. The reference is cleared next so the outer
                ' handler cannot roll back a committed row.
                trans.Commit()
                trans = Nothing
            Next
            Return True
        Catch ex As Exception
            ' Unlike VehicleImport, the failure is also logged with ErrorType.Master and the table
            ' name. This happens before the rollback and passes Nothing instead of the open
            ' transaction.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, tablename, FormatErrorMessage(ex, ErrorMsgFormat.Description), TransDateTime)
            If Not trans Is Nothing Then trans.Rollback()
            XtraMessageBox.Show(FormatErrorMessage(ex, ErrorMsgFormat.Description), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Rows processed before the failing one are already committed, even though False is
            ' returned.
            Return False
        End Try

    End Function

#End Region

#End Region

End Class
