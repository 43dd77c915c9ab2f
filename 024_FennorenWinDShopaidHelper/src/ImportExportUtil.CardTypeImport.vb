' Imports source rows for two card masters from DataTables into the database through the Data4Sql
' record classes, one table per method. Both methods walk the rows in order and give each row its
' own transaction on the supplied connection. Each row is looked up by its key and its fields are
' overwritten. If the lookup throws the type's not-found exception, a fresh record is built from
' the same row instead, and in both cases it is saved with Update. Names of missing source columns
' are collected from the first row only and passed to WriteErrorDescription once. Any other
' failure is logged through UpdateErrorDescInSyncErrorLog, rolls back the open row transaction and
' makes the method return False.
#Region " Imports "

Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql
Imports System.Text
Imports System.Windows.Forms
Imports DevExpress.XtraEditors

#End Region

Partial Public Class ImportExportUtil

    ''' <summary>
    ''' Upserts CardType records from dt, one committed transaction per row, and returns True only
    ''' when every row was saved. The trans argument is overwritten by a new BeginTransaction on
    ''' each row, so a caller's transaction is not used for the row work. A failure partway leaves
    ''' earlier rows committed: with five rows and a failure on the fourth, rows one to three stay
    ''' saved, the fourth is rolled back and the fifth is never read.
    ''' </summary>
    Private Function CreditCardMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim CreditCard As Data4Sql.CardType
        ' Comma-terminated list of source columns absent from dt, built only while MatchingRows is
        ' 0, e.g. "ChargingMethod,IsActive," when those two columns are missing.
        Dim sErrorMessage As New StringBuilder
        ' Table name used both in the missing-column report and in the sync error log entry.
        Dim sTableName As String = "CreditCardMaster"
        Dim MatchingRows As Integer
        Try
            ' Rows are processed strictly in index order. An empty table skips the loop and
            ' returns True without touching the database.
            For MatchingRows = 0 To dt.Rows.Count - 1 Step 1
                ' A new transaction per row means each row commits or fails on its own. The same
                ' trans is handed to the loaded or new record, to WriteErrorDescription and to
                ' Update, so all of a row's writes share it.
                trans = con.BeginTransaction
                Try
                    ' Loads the existing record by a filter string built from the row's key. Val
                    ' keeps only the leading numeric part, so a cell of "7" gives "CardType=7". If
                    ' no record matches, CardTypeNotFoundException is thrown here, before any
                    ' field is copied, and control jumps to the insert branch below.
                    CreditCard = New Data4Sql.CardType("CardType=" & Val(dt.Rows(MatchingRows).Item("CardType")), con, trans, True)
                    ' Each column follows the same pattern. A present, non-null value overwrites
                    ' the property. A DBNull leaves the property as loaded. A missing column is
                    ' only noted, and only on the first row, so each name appears once in the
                    ' report.
                    If dt.Columns.Contains("CardType") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CardType")) Then
                            CreditCard.CardType = CType(dt.Rows(MatchingRows).Item("CardType"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CardType" & ",")
                    End If
                    If dt.Columns.Contains("Description") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("Description")) Then
                            CreditCard.Description = CType(dt.Rows(MatchingRows).Item("Description"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("Description" & ",")
                    End If
                    If dt.Columns.Contains("CustomerCode") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CustomerCode")) Then
                            ' CType from Object follows VB conversion rules: a text cell "12"
                            ' becomes 12, and a Double 2.5 becomes 2 under banker's rounding. Text
                            ' that is not numeric throws and ends the whole import through the
                            ' outer handler.
                            CreditCard.CustomerCode = CType(dt.Rows(MatchingRows).Item("CustomerCode"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CustomerCode" & ",")
                    End If
                    If dt.Columns.Contains("ServiceChargeAmount") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ServiceChargeAmount")) Then
                            CreditCard.ServiceChargeAmount = CType(dt.Rows(MatchingRows).Item("ServiceChargeAmount"), Double)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ServiceChargeAmount" & ",")
                    End If
                    If dt.Columns.Contains("ServiceChargePercentage") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ServiceChargePercentage")) Then
                            CreditCard.ServiceChargePercentage = CType(dt.Rows(MatchingRows).Item("ServiceChargePercentage"), Double)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ServiceChargePercentage" & ",")
                    End If
                    If dt.Columns.Contains("ChargingMethod") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ChargingMethod")) Then
                            CreditCard.ChargingMethod = CType(dt.Rows(MatchingRows).Item("ChargingMethod"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ChargingMethod" & ",")
                    End If
                    If dt.Columns.Contains("ChargeModifiable") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ChargeModifiable")) Then
                            CreditCard.ChargeModifiable = CType(dt.Rows(MatchingRows).Item("ChargeModifiable"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ChargeModifiable" & ",")
                    End If
                    If dt.Columns.Contains("CreatedByUser") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CreatedByUser")) Then
                            CreditCard.CreatedByUser = CType(dt.Rows(MatchingRows).Item("CreatedByUser"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CreatedByUser" & ",")
                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CreationDate")) Then
                            CreditCard.CreationDate = CType(dt.Rows(MatchingRows).Item("CreationDate"), Date)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CreationDate" & ",")
                    End If
                    If dt.Columns.Contains("ModifiedByUser") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ModifiedByUser")) Then
                            CreditCard.ModifiedByUser = CType(dt.Rows(MatchingRows).Item("ModifiedByUser"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ModifiedByUser" & ",")
                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ModifiedDate")) Then
                            CreditCard.ModifiedDate = CType(dt.Rows(MatchingRows).Item("ModifiedDate"), Date)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ModifiedDate" & ",")
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("IsActive")) Then
                            ' A Boolean cell is taken as is. A numeric cell converts 0 to False
                            ' and any other number to True.
                            CreditCard.IsActive = CType(dt.Rows(MatchingRows).Item("IsActive"), Boolean)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("IsActive" & ",")
                    End If
                    ' The missing-column report is written once per import, on the first row,
                    ' inside that row's transaction. It is called even when the list is empty, and
                    ' it commits or rolls back together with that row.
                    If MatchingRows = 0 Then
                        Call WriteErrorDescription(sErrorMessage, sTableName, con, trans, TransDateTime)
                    End If
                    ' Persists the loaded record with the values copied above through the row's
                    ' transaction.
                    CreditCard.Update()
                Catch ex As CardTypeNotFoundException
                    ' Insert path for a key that was not found. It builds an empty record on the
                    ' same connection and transaction, then fills it with the same column rules as
                    ' the update path. Because the exception fired before any append, the first
                    ' row's missing-column names are collected here exactly once.
                    CreditCard = New Data4Sql.CardType(con, trans)
                    ' On this path a DBNull cell leaves the property at whatever value a new
                    ' CardType starts with, not a stored value.
                    If dt.Columns.Contains("CardType") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CardType")) Then
                            CreditCard.CardType = CType(dt.Rows(MatchingRows).Item("CardType"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CardType" & ",")
                    End If
                    If dt.Columns.Contains("Description") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("Description")) Then
                            CreditCard.Description = CType(dt.Rows(MatchingRows).Item("Description"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("Description" & ",")
                    End If
                    If dt.Columns.Contains("CustomerCode") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CustomerCode")) Then
                            CreditCard.CustomerCode = CType(dt.Rows(MatchingRows).Item("CustomerCode"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CustomerCode" & ",")
                    End If
                    If dt.Columns.Contains("ServiceChargeAmount") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ServiceChargeAmount")) Then
                            CreditCard.ServiceChargeAmount = CType(dt.Rows(MatchingRows).Item("ServiceChargeAmount"), Double)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ServiceChargeAmount" & ",")
                    End If
                    If dt.Columns.Contains("ServiceChargePercentage") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ServiceChargePercentage")) Then
                            CreditCard.ServiceChargePercentage = CType(dt.Rows(MatchingRows).Item("ServiceChargePercentage"), Double)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ServiceChargePercentage" & ",")
                    End If
                    If dt.Columns.Contains("ChargingMethod") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ChargingMethod")) Then
                            CreditCard.ChargingMethod = CType(dt.Rows(MatchingRows).Item("ChargingMethod"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ChargingMethod" & ",")
                    End If
                    If dt.Columns.Contains("ChargeModifiable") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ChargeModifiable")) Then
                            CreditCard.ChargeModifiable = CType(dt.Rows(MatchingRows).Item("ChargeModifiable"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ChargeModifiable" & ",")
                    End If
                    If dt.Columns.Contains("CreatedByUser") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CreatedByUser")) Then
                            CreditCard.CreatedByUser = CType(dt.Rows(MatchingRows).Item("CreatedByUser"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CreatedByUser" & ",")
                    End If
                    If dt.Columns.Contains("CreationDate") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CreationDate")) Then
                            CreditCard.CreationDate = CType(dt.Rows(MatchingRows).Item("CreationDate"), Date)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CreationDate" & ",")
                    End If
                    If dt.Columns.Contains("ModifiedByUser") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ModifiedByUser")) Then
                            CreditCard.ModifiedByUser = CType(dt.Rows(MatchingRows).Item("ModifiedByUser"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ModifiedByUser" & ",")
                    End If
                    If dt.Columns.Contains("ModifiedDate") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ModifiedDate")) Then
                            CreditCard.ModifiedDate = CType(dt.Rows(MatchingRows).Item("ModifiedDate"), Date)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ModifiedDate" & ",")
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("IsActive")) Then
                            CreditCard.IsActive = CType(dt.Rows(MatchingRows).Item("IsActive"), Boolean)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("IsActive" & ",")
                    End If
                    ' Same once-only report as the update path. Only one of the two paths runs for
                    ' the first row, so the report is written a single time.
                    If MatchingRows = 0 Then
                        Call WriteErrorDescription(sErrorMessage, sTableName, con, trans, TransDateTime)
                    End If
                    ' Saves the newly built record under the row's transaction. An exception here
                    ' is not caught by the not-found handler and falls through to the outer Catch.
                    CreditCard.Update()
                End Try
                ' Commit happens only after the record and, on the first row, the missing-column
                ' report were both written without error.
                trans.Commit()
                ' Clearing trans after commit stops the outer handler from rolling back a
                ' transaction that is already finished. If a later row's BeginTransaction fails,
                ' trans is still Nothing and no rollback is attempted.
                trans = Nothing
            Next
            ' Reached only when every row committed.
            Return True
        Catch ex As Exception
            ' The failure is logged with a Nothing transaction, so the log write does not depend
            ' on the row transaction that is about to be rolled back. ErrorType.Master and
            ' sTableName identify which master import failed.
            Call UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, sTableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' Rolls back only the row in progress. Rows committed before it are kept.
            If Not trans Is Nothing Then trans.Rollback()
            ' Unlike the loyalty-card import below, this import also shows the formatted error to
            ' the user with msgheader as the caption before returning.
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), msgheader, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' False tells the caller the import stopped early. Earlier rows may still have been
            ' saved.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same per-row upsert as the credit card import but for CLPCardType records keyed by
    ''' CLPTypeCode, reporting under ClpCardTypeMaster. Each row runs in its own transaction;
    ''' missing columns are reported from the first row only. On failure it logs and rolls back the
    ''' current row, but it shows no message box.
    ''' </summary>
    Private Function ClpCardMasterImport(ByVal dt As DataTable, ByVal Transdate As String, ByVal con As IDbConnection, ByVal trans As IDbTransaction, Optional ByVal TransDateTime As Date = Nothing) As Boolean
        Dim ClpCard As Data4Sql.CLPCardType
        Dim sErrorMessage As New StringBuilder
        ' Table name shared by the missing-column report and the sync error log entry for this
        ' import.
        Dim sTableName As String = "ClpCardTypeMaster"
        Dim MatchingRows As Integer
        Try
            ' Rows run in order with one transaction each. An empty table returns True with no
            ' database work.
            For MatchingRows = 0 To dt.Rows.Count - 1 Step 1
                ' Replaces any incoming transaction. Every write for this row, including the first
                ' row's report, goes through it.
                trans = con.BeginTransaction
                Try
                    ' Looks up the existing record by a filter such as "CLPTypeCode=3", from a
                    ' cell holding "3". A miss throws CLPCardTypeNotFoundException before any
                    ' field is set, so the insert branch starts from a clean record.
                    ClpCard = New Data4Sql.CLPCardType("CLPTypeCode=" & Val(dt.Rows(MatchingRows).Item("CLPTypeCode")), con, trans, True)
                    If dt.Columns.Contains("CLPTypeCode") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CLPTypeCode")) Then
                            ClpCard.CLPTypeCode = CType(dt.Rows(MatchingRows).Item("CLPTypeCode"), Integer)
                        End If
                    Else
                        ' Missing column names are appended only while processing row 0, so the
                        ' report lists each absent column once.
                        If MatchingRows = 0 Then sErrorMessage.Append("CLPTypeCode" & ",")
                    End If
                    If dt.Columns.Contains("CLPTypeDesc") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CLPTypeDesc")) Then
                            ClpCard.CLPTypeDesc = CType(dt.Rows(MatchingRows).Item("CLPTypeDesc"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CLPTypeDesc" & ",")
                    End If
                    If dt.Columns.Contains("LoyaltyType") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("LoyaltyType")) Then
                            ClpCard.LoyaltyType = CType(dt.Rows(MatchingRows).Item("LoyaltyType"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("LoyaltyType" & ",")
                    End If
                    If dt.Columns.Contains("PointsAccumulationType") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("PointsAccumulationType")) Then
                            ' Integer columns go through CType, so numeric text converts and
                            ' non-numeric text throws into the outer handler, ending the import at
                            ' this row.
                            ClpCard.PointsAccumulationType = CType(dt.Rows(MatchingRows).Item("PointsAccumulationType"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("PointsAccumulationType" & ",")
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("IsActive")) Then
                            ClpCard.IsActive = CType(dt.Rows(MatchingRows).Item("IsActive"), Boolean)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("IsActive" & ",")
                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CreatedOn")) Then
                            ClpCard.CreatedOn = CType(dt.Rows(MatchingRows).Item("CreatedOn"), Date)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CreatedOn" & ",")
                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CreatedBy")) Then
                            ClpCard.CreatedBy = CType(dt.Rows(MatchingRows).Item("CreatedBy"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CreatedBy" & ",")
                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ModifiedBy")) Then
                            ClpCard.ModifiedBy = CType(dt.Rows(MatchingRows).Item("ModifiedBy"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ModifiedBy" & ",")
                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ModifiedOn")) Then
                            ClpCard.ModifiedOn = CType(dt.Rows(MatchingRows).Item("ModifiedOn"), Date)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ModifiedOn" & ",")
                    End If
                    If dt.Columns.Contains("DefaultDiscountPercentage") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("DefaultDiscountPercentage")) Then
                            ' The percentage is stored as a Double exactly as read. No range check
                            ' is applied, so a cell of 150 is saved as 150.
                            ClpCard.DefaultDiscountPercentage = CType(dt.Rows(MatchingRows).Item("DefaultDiscountPercentage"), Double)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("DefaultDiscountPercentage" & ",")
                    End If
                    ' On the first row, the accumulated list of absent columns is written inside
                    ' this row's transaction before the record is saved.
                    If MatchingRows = 0 Then
                        Call WriteErrorDescription(sErrorMessage, sTableName, con, trans, TransDateTime)
                    End If
                    ' Saves the updated record. Any exception other than the not-found one
                    ' bypasses the insert branch and goes to the outer Catch.
                    ClpCard.Update()
                Catch ex As CLPCardTypeNotFoundException
                    ' Insert path: a new record on the same connection and transaction, filled
                    ' with the same per-column rules. For row 0 the missing-column names are
                    ' collected here instead of above.
                    ClpCard = New Data4Sql.CLPCardType(con, trans)
                    If dt.Columns.Contains("CLPTypeCode") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CLPTypeCode")) Then
                            ClpCard.CLPTypeCode = CType(dt.Rows(MatchingRows).Item("CLPTypeCode"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CLPTypeCode" & ",")
                    End If
                    If dt.Columns.Contains("CLPTypeDesc") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CLPTypeDesc")) Then
                            ClpCard.CLPTypeDesc = CType(dt.Rows(MatchingRows).Item("CLPTypeDesc"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CLPTypeDesc" & ",")
                    End If
                    If dt.Columns.Contains("LoyaltyType") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("LoyaltyType")) Then
                            ClpCard.LoyaltyType = CType(dt.Rows(MatchingRows).Item("LoyaltyType"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("LoyaltyType" & ",")
                    End If
                    If dt.Columns.Contains("PointsAccumulationType") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("PointsAccumulationType")) Then
                            ClpCard.PointsAccumulationType = CType(dt.Rows(MatchingRows).Item("PointsAccumulationType"), Integer)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("PointsAccumulationType" & ",")
                    End If
                    If dt.Columns.Contains("IsActive") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("IsActive")) Then
                            ClpCard.IsActive = CType(dt.Rows(MatchingRows).Item("IsActive"), Boolean)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("IsActive" & ",")
                    End If
                    If dt.Columns.Contains("CreatedOn") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CreatedOn")) Then
                            ClpCard.CreatedOn = CType(dt.Rows(MatchingRows).Item("CreatedOn"), Date)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CreatedOn" & ",")
                    End If
                    If dt.Columns.Contains("CreatedBy") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("CreatedBy")) Then
                            ClpCard.CreatedBy = CType(dt.Rows(MatchingRows).Item("CreatedBy"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("CreatedBy" & ",")
                    End If
                    If dt.Columns.Contains("ModifiedBy") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ModifiedBy")) Then
                            ClpCard.ModifiedBy = CType(dt.Rows(MatchingRows).Item("ModifiedBy"), String)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ModifiedBy" & ",")
                    End If
                    If dt.Columns.Contains("ModifiedOn") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("ModifiedOn")) Then
                            ClpCard.ModifiedOn = CType(dt.Rows(MatchingRows).Item("ModifiedOn"), Date)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("ModifiedOn" & ",")
                    End If
                    If dt.Columns.Contains("DefaultDiscountPercentage") Then
                        If Not IsDBNull(dt.Rows(MatchingRows).Item("DefaultDiscountPercentage")) Then
                            ClpCard.DefaultDiscountPercentage = CType(dt.Rows(MatchingRows).Item("DefaultDiscountPercentage"), Double)
                        End If
                    Else
                        If MatchingRows = 0 Then sErrorMessage.Append("DefaultDiscountPercentage" & ",")
                    End If
                    ' Only one branch reaches this on the first row, so the report is written
                    ' once.
                    If MatchingRows = 0 Then
                        Call WriteErrorDescription(sErrorMessage, sTableName, con, trans, TransDateTime)
                    End If
                    ClpCard.Update()
                End Try
                ' Commits the row only after its record save, and on row 0 the report, succeeded.
                trans.Commit()
                ' Cleared so the outer handler never tries to roll back an already committed
                ' transaction.
                trans = Nothing
            Next
            ' All rows were committed.
            Return True
        Catch ex As Exception
            ' Logged without a transaction so the entry does not depend on the rollback that
            ' follows.
            Call UpdateErrorDescInSyncErrorLog(con, Nothing, ErrorType.Master, sTableName, Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed), TransDateTime)
            ' Undoes only the unfinished row. Earlier rows remain committed.
            If Not trans Is Nothing Then trans.Rollback()
            ' Returns without any user message, so the caller must check this result to learn the
            ' import stopped.
            Return False
        End Try
    End Function

End Class
