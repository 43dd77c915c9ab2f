' Imports a table of credit/debit master rows into the CreditDebitMaster store, one database
' transaction per row. Each row is loaded by its CreditDebitId and updated. If loading raises
' CreditDebitMasterNotFoundException, a new record is built from the same cells and saved instead.
' Columns missing from the incoming table are collected while the first row is processed and
' reported once through WriteErrorDescription. Any other failure is logged to the sync error log,
' rolls back the current row's transaction, is shown to the user, and ends the import with False.
Option Strict Off
Option Explicit On

Imports Fennoren.Win
Imports Fennoren.Win.Shopaid
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid.PrintColumn
Imports Fennoren.DShopaid.PrintSettings
Imports Fennoren.DShopaid.ReportTemplate
Imports Fennoren.DShopaid.UserAccount
Imports Fennoren.DShopaid
Imports DevExpress
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Partial Public Class ImportExportUtil
    ''' <summary>
    ''' Returns True after every row of dt has been written and committed, and False on the first
    ''' failure that is not a not-found. An empty dt returns True without writing anything or
    ''' calling WriteErrorDescription. The trans argument is replaced per row, and since it is ByVal
    ''' the caller's variable is left untouched.
    ''' </summary>
    Private Function CreditDebitMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean

        Dim cdm As Data4Sql.CreditDebitMaster
        ' Collects comma-terminated names of expected columns that dt lacks, filled only while i
        ' is 0.
        Dim fld As New System.Text.StringBuilder
        ' The same table name labels both the missing-column report and the sync error log entry.
        Dim tblname As String = "CreditDebitMaster"
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Each row gets its own transaction, so a failure on row 5 rolls back only row 5.
                ' Rows 0 to 4 have already been committed.
                trans = con.BeginTransaction
                Try
                    ' Val turns the cell into a number before it is placed in the filter text.
                    ' When no matching record loads and CreditDebitMasterNotFoundException is
                    ' raised, control jumps to the insert branch below with this row's transaction
                    ' still open.
                    cdm = New Data4Sql.CreditDebitMaster("CreditDebitId=" & Val(dt.Rows(i).Item("CreditDebitId")), con, trans, True)
                    ' Each field follows one rule. A present, non-null cell overwrites the loaded
                    ' value, and a DBNull cell leaves the stored value as it was. An absent column
                    ' is recorded in fld, but only on row 0, so each name is listed once.
                    If dt.Columns.Contains("CreditDebitId") Then
                        ' Writes back the id the record was just found by. This keeps the object's
                        ' key in line with the incoming cell.
                        If Not IsDBNull(dt.Rows(i).Item("CreditDebitId")) Then cdm.CreditDebitId = dt.Rows(i).Item("CreditDebitId")
                    Else
                        If i = 0 Then fld.Append("CreditDebitId,")
                    End If
                    If dt.Columns.Contains("Narration") Then
                        If Not IsDBNull(dt.Rows(i).Item("Narration")) Then cdm.Narration = dt.Rows(i).Item("Narration")
                    Else
                        If i = 0 Then fld.Append("Narration,")
                    End If
                    If dt.Columns.Contains("AccountType") Then
                        If Not IsDBNull(dt.Rows(i).Item("AccountType")) Then cdm.AccountType = dt.Rows(i).Item("AccountType")
                    Else
                        If i = 0 Then fld.Append("AccountType,")
                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then cdm.CreationDate = dt.Rows(i).Item("CreationDate")
                    Else
                        If i = 0 Then fld.Append("CreationDate,")
                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then cdm.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                    Else
                        If i = 0 Then fld.Append("ModifiedDate,")
                    End If
                    If dt.Columns.Contains("CreatedByUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreatedByUser")) Then cdm.CreatedByUser = dt.Rows(i).Item("CreatedByUser")
                    Else
                        If i = 0 Then fld.Append("CreatedByUser,")
                    End If
                    If dt.Columns.Contains("ModifiedByUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedByUser")) Then cdm.ModifiedByUser = dt.Rows(i).Item("ModifiedByUser")
                    Else
                        If i = 0 Then fld.Append("ModifiedByUser,")
                    End If
                    If dt.Columns.Contains("isActive") Then
                        If Not IsDBNull(dt.Rows(i).Item("isActive")) Then cdm.isActive = dt.Rows(i).Item("isActive")
                    Else
                        If i = 0 Then fld.Append("isActive,")
                    End If
                    If dt.Columns.Contains("Mode") Then
                        If Not IsDBNull(dt.Rows(i).Item("Mode")) Then cdm.Mode = dt.Rows(i).Item("Mode")
                    Else
                        If i = 0 Then fld.Append("Mode,")
                    End If
                    If dt.Columns.Contains("ModifyinTransaction") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifyinTransaction")) Then cdm.ModifyinTransaction = dt.Rows(i).Item("ModifyinTransaction")
                    Else
                        If i = 0 Then fld.Append("ModifyinTransaction,")
                    End If
                    If dt.Columns.Contains("AffectSales") Then
                        If Not IsDBNull(dt.Rows(i).Item("AffectSales")) Then cdm.AffectSales = dt.Rows(i).Item("AffectSales")
                    Else
                        If i = 0 Then fld.Append("AffectSales,")
                    End If
                    If dt.Columns.Contains("DefaultTaxCodeforSales") Then
                        If Not IsDBNull(dt.Rows(i).Item("DefaultTaxCodeforSales")) Then cdm.DefaultTaxCodeforSales = dt.Rows(i).Item("DefaultTaxCodeforSales")
                    Else
                        If i = 0 Then fld.Append("DefaultTaxCodeforSales,")
                    End If
                    If dt.Columns.Contains("AffectPurchase") Then
                        If Not IsDBNull(dt.Rows(i).Item("AffectPurchase")) Then cdm.AffectPurchase = dt.Rows(i).Item("AffectPurchase")
                    Else
                        If i = 0 Then fld.Append("AffectPurchase,")
                    End If
                    If dt.Columns.Contains("DefaultTaxCodeforPurchase") Then
                        If Not IsDBNull(dt.Rows(i).Item("DefaultTaxCodeforPurchase")) Then cdm.DefaultTaxCodeforPurchase = dt.Rows(i).Item("DefaultTaxCodeforPurchase")
                    Else
                        If i = 0 Then fld.Append("DefaultTaxCodeforPurchase,")
                    End If
                    If dt.Columns.Contains("ChargeType") Then
                        If Not IsDBNull(dt.Rows(i).Item("ChargeType")) Then cdm.ChargeType = dt.Rows(i).Item("ChargeType")
                    Else
                        If i = 0 Then fld.Append("ChargeType,")
                    End If
                    If dt.Columns.Contains("ChargeValue") Then
                        If Not IsDBNull(dt.Rows(i).Item("ChargeValue")) Then cdm.ChargeValue = dt.Rows(i).Item("ChargeValue")
                    Else
                        If i = 0 Then fld.Append("ChargeValue,")
                    End If
                    If dt.Columns.Contains("ValueComputation") Then
                        If Not IsDBNull(dt.Rows(i).Item("ValueComputation")) Then cdm.ValueComputation = dt.Rows(i).Item("ValueComputation")
                    Else
                        If i = 0 Then fld.Append("ValueComputation,")
                    End If
                    ' Runs only for the first row, after every field check has appended its name.
                    ' If dt lacks Mode and ChargeValue, fld holds "Mode,ChargeValue," at this
                    ' point.
                    If i = 0 Then WriteErrorDescription(fld, tblname, con, trans, TransDateTime)
                    ' Saves the modified record through this row's transaction.
                    cdm.Update()

                Catch ex As CreditDebitMasterNotFoundException
                    ' Insert path for an id that did not load. It builds a fresh object on the
                    ' same connection and transaction and then applies the same column mapping.
                    ' Fields whose cells are DBNull keep whatever the new object starts with.
                    cdm = New Data4Sql.CreditDebitMaster(con, trans)
                    ' The lookup throws before any field check runs, so on row 0 fld is still
                    ' empty here. Names are therefore not doubled when the first row takes this
                    ' path.
                    If dt.Columns.Contains("CreditDebitId") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreditDebitId")) Then cdm.CreditDebitId = dt.Rows(i).Item("CreditDebitId")
                    Else
                        If i = 0 Then fld.Append("CreditDebitId,")
                    End If
                    If dt.Columns.Contains("Narration") Then
                        If Not IsDBNull(dt.Rows(i).Item("Narration")) Then cdm.Narration = dt.Rows(i).Item("Narration")
                    Else
                        If i = 0 Then fld.Append("Narration,")
                    End If
                    If dt.Columns.Contains("AccountType") Then
                        If Not IsDBNull(dt.Rows(i).Item("AccountType")) Then cdm.AccountType = dt.Rows(i).Item("AccountType")
                    Else
                        If i = 0 Then fld.Append("AccountType,")
                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreationDate")) Then cdm.CreationDate = dt.Rows(i).Item("CreationDate")
                    Else
                        If i = 0 Then fld.Append("CreationDate,")
                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedDate")) Then cdm.ModifiedDate = dt.Rows(i).Item("ModifiedDate")
                    Else
                        If i = 0 Then fld.Append("ModifiedDate,")
                    End If
                    If dt.Columns.Contains("CreatedByUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("CreatedByUser")) Then cdm.CreatedByUser = dt.Rows(i).Item("CreatedByUser")
                    Else
                        If i = 0 Then fld.Append("CreatedByUser,")
                    End If
                    If dt.Columns.Contains("ModifiedByUser") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifiedByUser")) Then cdm.ModifiedByUser = dt.Rows(i).Item("ModifiedByUser")
                    Else
                        If i = 0 Then fld.Append("ModifiedByUser,")
                    End If
                    If dt.Columns.Contains("isActive") Then
                        If Not IsDBNull(dt.Rows(i).Item("isActive")) Then cdm.isActive = dt.Rows(i).Item("isActive")
                    Else
                        If i = 0 Then fld.Append("isActive,")
                    End If
                    If dt.Columns.Contains("Mode") Then
                        If Not IsDBNull(dt.Rows(i).Item("Mode")) Then cdm.Mode = dt.Rows(i).Item("Mode")
                    Else
                        If i = 0 Then fld.Append("Mode,")
                    End If
                    If dt.Columns.Contains("ModifyinTransaction") Then
                        If Not IsDBNull(dt.Rows(i).Item("ModifyinTransaction")) Then cdm.ModifyinTransaction = dt.Rows(i).Item("ModifyinTransaction")
                    Else
                        If i = 0 Then fld.Append("ModifyinTransaction,")
                    End If
                    If dt.Columns.Contains("AffectSales") Then
                        If Not IsDBNull(dt.Rows(i).Item("AffectSales")) Then cdm.AffectSales = dt.Rows(i).Item("AffectSales")
                    Else
                        If i = 0 Then fld.Append("AffectSales,")
                    End If
                    If dt.Columns.Contains("DefaultTaxCodeforSales") Then
                        If Not IsDBNull(dt.Rows(i).Item("DefaultTaxCodeforSales")) Then cdm.DefaultTaxCodeforSales = dt.Rows(i).Item("DefaultTaxCodeforSales")
                    Else
                        If i = 0 Then fld.Append("DefaultTaxCodeforSales,")
                    End If
                    If dt.Columns.Contains("AffectPurchase") Then
                        If Not IsDBNull(dt.Rows(i).Item("AffectPurchase")) Then cdm.AffectPurchase = dt.Rows(i).Item("AffectPurchase")
                    Else
                        If i = 0 Then fld.Append("AffectPurchase,")
                    End If
                    If dt.Columns.Contains("DefaultTaxCodeforPurchase") Then
                        If Not IsDBNull(dt.Rows(i).Item("DefaultTaxCodeforPurchase")) Then cdm.DefaultTaxCodeforPurchase = dt.Rows(i).Item("DefaultTaxCodeforPurchase")
                    Else
                        If i = 0 Then fld.Append("DefaultTaxCodeforPurchase,")
                    End If
                    If dt.Columns.Contains("ChargeType") Then
                        If Not IsDBNull(dt.Rows(i).Item("ChargeType")) Then cdm.ChargeType = dt.Rows(i).Item("ChargeType")
                    Else
                        If i = 0 Then fld.Append("ChargeType,")
                    End If
                    If dt.Columns.Contains("ChargeValue") Then
                        If Not IsDBNull(dt.Rows(i).Item("ChargeValue")) Then cdm.ChargeValue = dt.Rows(i).Item("ChargeValue")
                    Else
                        If i = 0 Then fld.Append("ChargeValue,")
                    End If
                    If dt.Columns.Contains("ValueComputation") Then
                        If Not IsDBNull(dt.Rows(i).Item("ValueComputation")) Then cdm.ValueComputation = dt.Rows(i).Item("ValueComputation")
                    Else
                        If i = 0 Then fld.Append("ValueComputation,")
                    End If
                    ' Reports missing columns for the first row when that row is inserted rather
                    ' than updated, so the report happens exactly once either way.
                    If i = 0 Then WriteErrorDescription(fld, tblname, con, trans, TransDateTime)
                    ' Saves the new record inside the same per-row transaction. Any exception from
                    ' here goes to the outer handler, not back to this catch.
                    cdm.Update()
                End Try
                ' Commits after either branch, so every processed row is durable before the next
                ' row starts.
                trans.Commit()
                ' Clearing trans stops the outer handler from calling Rollback on a transaction
                ' that has already been committed.
                trans = Nothing
            Next
            ' Reached only when every row has been committed.
            Return True
        Catch ex As Exception
            ' Catches everything except the not-found case handled per row, including failures in
            ' BeginTransaction, the insert branch, and WriteErrorDescription. The error is logged
            ' before the rollback, and Nothing is passed as the transaction argument.
            UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, tblname, Util.FormatErrorMessage(ex, ErrorMsgFormat.singleLine), TransDateTime)

            ' trans is non-null only when a row's transaction was open at the time of failure, so
            ' only that row's changes are undone.
            If Not trans Is Nothing Then trans.Rollback()

            ' Shows the same single-line message that was logged, with an information icon and an
            ' OK button.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.singleLine), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Rows committed before the failing one stay saved. A False result therefore means the
            ' import is partial, not empty.
            Return False

        End Try

    End Function
End Class
