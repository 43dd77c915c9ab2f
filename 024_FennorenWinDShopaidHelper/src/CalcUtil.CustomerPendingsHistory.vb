' Maintains monthly snapshot rows in H_CPendingPayments for a pending-payment transaction once a
' receipt against it changes. UpdateCPendingsHistory walks each statistics month after the receipt
' month, up to the date from GetDate. In each month it either subtracts the paid amount from an
' existing snapshot or copies the current CPendingPayments row in as a new snapshot.
' DeleteCPendingsHistory removes those same months' snapshots in one statement. Both run on the
' caller's connection and transaction and rethrow any failure.
Imports System.Data.SqlClient
Imports System.Exception
Imports Fennoren.Win.Shopaid
Imports System.Management
Imports Fennoren.Win.DShopaid.Helper.Util

Partial Public Class CalcUtil

#Region "Resetting Group Statistics"

    Public Shared Sub UpdateCPendingsHistory(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction, _
                             ByVal TransNo As String, ByVal TransDate As Date, ByVal ReceiptDate As Date, ByVal Amount As Double)
        Try
            Dim TempCom As IDbCommand
            Dim CurrentDate As Date
            Dim StatsMonth As Date
            Dim TransCriteria As String
            Dim Qs As String

            ' The first statistics month is the first day of the month after the receipt, for
            ' example a receipt on 15 Mar gives 1 Apr.
            StatsMonth = ReceiptDate
            StatsMonth = DateSerial(Year(StatsMonth), Month(StatsMonth), 1)
            StatsMonth = DateAdd(DateInterval.Month, 1, StatsMonth)

            CurrentDate = GetDate(Nothing, Nothing, "")
            ' Apostrophes in TransNo are doubled so they cannot end the SQL literal early.
            TransCriteria = " TransNo='" & Replace(TransNo, "'", "''") & "' And TransactionDate = '" & Format(TransDate, "MM/dd/yy") & "'"

            ' If GetDate gives 10 Jun, the loop covers 1 Apr, 1 May and 1 Jun. A receipt dated in
            ' the current month gives no iterations.
            While StatsMonth <= CurrentDate
                Qs = " If exists (select * from H_CPendingPayments Where " & TransCriteria & " And MonthOfStatistics = '" & Format(StatsMonth, "MM/dd/yy") & "')"
                ' Invariant culture keeps the decimal separator a dot whatever the machine's
                ' locale.
                Qs &= "   Update H_CPendingPayments Set AmountPaid = AmountPaid - " & Amount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", AmountPaidReceiptNo = NULL where " & TransCriteria & " And MonthOfStatistics = '" & Format(StatsMonth, "MM/dd/yy") & "'"
                Qs &= " Else"
                ' The insert is positional, so the history table's columns must be
                ' MonthOfStatistics followed by CPendingPayments' columns in order.
                Qs &= "   Insert Into H_CPendingPayments Select '" & Format(StatsMonth, "MM/dd/yy") & "' As MonthOfStatistics,* From CPendingPayments where " & TransCriteria

                TempCom = GetCommand()
                With TempCom
                    .Connection = TempCon
                    .Transaction = TempTrans
                    .CommandText = Qs
                    .CommandType = CommandType.Text
                    ' A timeout of zero lets the command wait indefinitely.
                    .CommandTimeout = 0
                End With
                TempCom.ExecuteNonQuery()

                StatsMonth = DateAdd(DateInterval.Month, 1, StatsMonth)
            End While

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub DeleteCPendingsHistory(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction, _
                             ByVal TransNo As String, ByVal TransDate As Date, ByVal ReceiptDate As Date)
        Try
            Dim TempCom As IDbCommand
            Dim CurrentDate As Date
            Dim StatsMonth As Date
            Dim TransCriteria As String
            Dim Qs As String

            StatsMonth = ReceiptDate
            StatsMonth = DateSerial(Year(StatsMonth), Month(StatsMonth), 1)
            StatsMonth = DateAdd(DateInterval.Month, 1, StatsMonth)

            CurrentDate = GetDate(Nothing, Nothing, "")
            TransCriteria = " TransNo='" & Replace(TransNo, "'", "''") & "' And TransactionDate = '" & Format(TransDate, "MM/dd/yy") & "'"

            ' The >= comparison removes every snapshot from the month after the receipt onward,
            ' with no upper limit.
            Qs = "Delete From H_CPendingPayments Where " & TransCriteria & " And MonthOfStatistics >= '" & Format(StatsMonth, "MM/dd/yy") & "'"

            TempCom = GetCommand()
            With TempCom
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = Qs
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            TempCom.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
