' Keeps month-by-month snapshots of supplier pending payments in H_SPendingPayments in step with a
' payment receipt. Both routines run their SQL on the caller's connection and transaction, so
' their changes commit or roll back with the caller's work. The update walks each month boundary
' after the receipt month up to the Util.GetDate date, and the delete removes snapshots from that
' first boundary onward.
Imports Fennoren
Imports System.Data
Imports System.Data.SqlClient
Imports System.math

Partial Public Class CalcUtil


    ''' <summary>
    ''' For each snapshot row matching the transaction and month, Amount is taken off AmountPaid; a
    ''' month with no snapshot gets a copy of the live SPendingPayments row instead.
    ''' </summary>
    Public Shared Sub UpdateSPendingsHistory(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal TransNo As String, ByVal TransDate As Date, ByVal ReceiptDate As Date, ByVal Amount As Double)
        Try
            Dim Tempcmd As IDbCommand
            Dim LocMonthStart As Date = ReceiptDate
            Dim LocMonthEnd As Date
            Dim temptransactions As String
            Dim TempStatement As String
            LocMonthStart = DateSerial(Year(LocMonthStart), Month(LocMonthStart), 1)
            ' A receipt on 15 Mar gives LocMonthStart 1 Mar and a first snapshot month of 1 Apr.
            LocMonthEnd = DateAdd(DateInterval.Month, 1, LocMonthStart)
            Dim StartDate As Date = Util.GetDate(Nothing, Nothing, "")
            ' Quotes in TransNo are doubled so the value stays inside its SQL literal.
            temptransactions = " TransNo='" & Replace(TransNo, "'", "''") & "' And TransactionDate = '" & Format(TransDate, "MM/dd/yy") & "'"
            ' With a Util.GetDate date of 10 Jun, the snapshots for 1 Apr, 1 May and 1 Jun are
            ' processed; a date before the first boundary runs nothing.
            Do Until LocMonthEnd > StartDate
                TempStatement = " If exists (select * from H_SPendingPayments Where " & temptransactions & " And MonthOfStatistics = '" & Format(LocMonthEnd, "MM/dd/yy") & "')"
                ' Invariant culture keeps the decimal point a period whatever the machine's
                ' locale.
                TempStatement += "   Update H_SPendingPayments Set AmountPaid = AmountPaid - " & Amount.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", AmountPaidVoucherNo = NULL where " & temptransactions & " And MonthOfStatistics = '" & Format(LocMonthEnd, "MM/dd/yy") & "'"
                TempStatement += " Else"
                TempStatement += "   Insert Into H_SPendingPayments Select '" & Format(LocMonthEnd, "MM/dd/yy") & "' As MonthOfStatistics,* From SPendingPayments where " & temptransactions
                Tempcmd = Util.GetCommand()
                With Tempcmd
                    .Connection = TempCon
                    .Transaction = TempTrans
                    .CommandText = TempStatement
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Tempcmd.ExecuteNonQuery()
                LocMonthEnd = DateAdd(DateInterval.Month, 1, LocMonthEnd)
            Loop
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub DeleteSPendingsHistory(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal TransNo As String, ByVal TransDate As Date, ByVal ReceiptDate As Date)
        Try
            Dim TempStatement As String
            Dim LocMonthEnd As Date = ReceiptDate
            Dim Tempcmd As IDbCommand
            Dim temptransactions As String
            LocMonthEnd = DateSerial(Year(LocMonthEnd), Month(LocMonthEnd), 1)
            LocMonthEnd = DateAdd(DateInterval.Month, 1, LocMonthEnd)
            Dim StartDate As Date = Util.GetDate(Nothing, Nothing, "")
            temptransactions = " TransNo='" & Replace(TransNo, "'", "''") & "' And TransactionDate = '" & Format(TransDate, "MM/dd/yy") & "'"
            ' Starts at the same first boundary as the update, so snapshots up to the receipt
            ' month are kept.
            TempStatement = "Delete From H_SPendingPayments Where " & temptransactions & " And MonthOfStatistics >= '" & Format(LocMonthEnd, "MM/dd/yy") & "'"
            Tempcmd = Util.GetCommand()
            With Tempcmd
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = TempStatement
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Tempcmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
