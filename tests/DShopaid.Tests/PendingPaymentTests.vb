Imports Fennoren.DShopaid.Data4Sql

' The pending payments' monthly history, on the shop database.
Public Class PendingPaymentTests

    ' Month end copies the supplier pending payments to their history under the month's date, also
    ' on a machine whose date separator is a dot. In a transaction that is rolled back.
    <Fact>
    Public Sub SupplierPendingsGoToHistoryWithTheirMonthUnderADotCulture()
        Dim code = ShopDb.NewCode(), inv = "SP" & code
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Using con = ShopDb.Open(), tran = con.BeginTransaction()
            Using cmd As New SqlCommand("INSERT INTO SPendingPayments (TransactionNumber, TransactionDate, SeriesTransId, SeriesName, TransNo, AmountPayable, AmountPaid) VALUES (@p0, @p1, 3, 'GR', @p2, 1000, 940)", con, tran)
                cmd.Parameters.AddWithValue("@p0", code Mod 100000)
                cmd.Parameters.AddWithValue("@p1", New DateTime(2026, 5, 3))
                cmd.Parameters.AddWithValue("@p2", inv)
                cmd.ExecuteNonQuery()
            End Using
            Try
                Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("de-DE")
                SPendingPayment.CreateTrans(New DateTime(2026, 5, 31), con, tran)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM H_SPendingPayments WHERE TransNo = @p0 AND MonthofStatistics = @p1", con, tran)
                cmd.Parameters.AddWithValue("@p0", inv)
                cmd.Parameters.AddWithValue("@p1", New DateTime(2026, 5, 31))
                Assert.Equal(1, CInt(cmd.ExecuteScalar()))
            End Using
            tran.Rollback()
        End Using
    End Sub

End Class
