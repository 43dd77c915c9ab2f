' Unlocks the batches of one goods-received entry in a single read-committed transaction: the
' entry's indent record is loaded, each batch listed for it is unlocked and has its stock value
' recalculated, then the entry's lock flag is cleared and all is committed. Returns 1 when
' released, 2 when the entry was not locked, and 0 after an error.
Imports System.Data.SqlClient

Imports System.Math
Imports DevExpress.XtraEditors
Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4sql
Partial Public Class CalcUtil
    Public Shared Function ReleaseLockedBatches(ByVal GrnNo As Integer, ByVal GrnDate As Date, ByVal InvSeries As String) As Integer
        Dim Connection As IDbConnection = Nothing
        Dim Transaction As IDbTransaction = Nothing
        Try
            ' One filter selects both the indent record and its batch rows, with quotes in the
            ' series doubled and the date written as MM/dd/yy.
            Dim Parameters As String() = {"GrnNumber=", GrnNo, " and SeriesTransId=3 and InvoiceSeries='", Replace(InvSeries, "'", "''"), "' and GrnDate='", Format(GrnDate, "MM/dd/yy"), "'"}
            Dim str2 As String = String.Concat(Parameters)
            Connection = Util.GetConnection
            Connection.Open()
            Transaction = Connection.BeginTransaction(IsolationLevel.ReadCommitted)

            Dim CurrentIndentInfo As New IndentInformation(str2, Connection, Transaction, False, True)
            If CurrentIndentInfo.BatchLocked Then
                'We are going to release
                Dim env As New DataSet
                env = Util.GetDataSet4Query("Select BatchCode from dvw_PurchaseTrans where " & str2, Nothing)
                Dim I As Int16
                For I = 0 To env.Tables(0).Rows.Count - 1
                    ' Each batch is loaded on the same connection and transaction, so a failure
                    ' rolls back every batch already unlocked.
                    Dim CurrentBAtch As New Batch("BatchCode=" & Val(env.Tables(0).Rows(I).Item(0)), Connection, Transaction, False, False)
                    CurrentBAtch.IsLocked = False
                    CurrentBAtch.UpdateStockValue(Util.GetOptionParameter(1, "ItemCostPercentage", False, False, Nothing, Nothing, Nothing))
                    CurrentBAtch.Update()
                Next
                CurrentIndentInfo.BatchLocked = False
                CurrentIndentInfo.Update()
                Transaction.Commit()
                Return 1
            Else
                Return 2
            End If
        Catch ex As Exception
            If Not Transaction Is Nothing Then Transaction.Rollback()
            XtraMessageBox.Show(Util.FormatErrorMessage(ex, ErrorMsgFormat.Detailed))
            Return 0
        Finally
            ' Runs on every path, including return 2, where the open transaction is never
            ' committed.
            If Not Connection Is Nothing Then
                If Connection.State = ConnectionState.Open Then
                    Connection.Close()
                End If
                Connection.Dispose()
            End If
        End Try
    End Function


End Class
