Imports Fennoren.DShopaid.Data4Sql

' SaleInformation's shared helpers, on the shop database.
Public Class SaleInformationTests

    Private Shared Function Run(con As SqlConnection, tran As SqlTransaction, sql As String, ParamArray values() As Object) As Object
        Using cmd As New SqlCommand(sql, con, tran)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ' The item count of one voucher (its distinct products) goes to that voucher's sale row
    ' alone; another sale keeps its own count. All in a transaction that is rolled back.
    <Fact>
    Public Sub TotalItemUpdateTouchesOnlyTheVoucher()
        Dim code = ShopDb.NewCode()
        Dim bill = "TI" & code, other = "TJ" & code
        Dim day As New DateTime(2026, 5, 6)
        Using con = ShopDb.Open(), tran = con.BeginTransaction()
            For Each b In {bill, other}
                Run(con, tran, "INSERT INTO SaleInformation (SeriesTransID, BillDate, BNumber, Totalitems, Transactionvalidity) VALUES (1, @p0, @p1, 7, 0)", day, b)
            Next
            For Each p In {1, 2, 2}
                Run(con, tran, "INSERT INTO ProductSaleInformation (SeriesTransID, BNumber, Transactiondate, Productcode, Quantity, Transactionvalidity) VALUES (1, @p0, @p1, @p2, 1, 0)", bill, day, code + p)
            Next
            SaleInformation.UpdateTotalItem(con, tran, "BNumber = '" & bill & "'")
            Assert.Equal(2, CInt(Run(con, tran, "SELECT Totalitems FROM SaleInformation WHERE BNumber = @p0", bill)))
            Assert.Equal(7, CInt(Run(con, tran, "SELECT Totalitems FROM SaleInformation WHERE BNumber = @p0", other)))
            tran.Rollback()
        End Using
    End Sub

    ' A salesman with no bill before today has no previous day: an empty answer, not an error.
    <Fact>
    Public Sub PreviousDayOfASalesmanWithoutBillsIsEmpty()
        Using con = ShopDb.Open()
            Assert.Equal("", SaleInformation.GetPreviousDay(con, ShopDb.NewCode()))
        End Using
    End Sub

End Class
