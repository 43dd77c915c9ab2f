Imports Fennoren.DShopaid.Data4Sql

' SalesOrderHeader's summaries of a sales rep's and a customer's orders, on the shop database.
Public Class SalesOrderTests

    ' Today's summary counts the customers who ordered today (stored, as the program stores
    ' them, without a time of day) and those of them already billed.
    <Fact>
    Public Sub TodaysSummaryCountsTodaysOrders()
        Dim rep = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO SalesOrderHeader (OrderNumber, CustomerCode, SalesRepCode, OrderDate, IsProcessed) VALUES (@p0, 1, @p1, @p2, 1)", "SA" & rep, rep, Date.Today)
                ShopDb.Run(con, "INSERT INTO SalesOrderHeader (OrderNumber, CustomerCode, SalesRepCode, OrderDate, IsProcessed) VALUES (@p0, 2, @p1, @p2, 0)", "SB" & rep, rep, Date.Today)
                Assert.Equal("<orders><order Order=""2"" Bill=""1"" /></orders>", New SalesOrderHeader(con).GetToday(rep))
            Finally
                ShopDb.Run(con, "DELETE FROM SalesOrderHeader WHERE SalesRepCode = @p0", rep)
            End Try
        End Using
    End Sub

    ' A customer's orders of today carry their status.
    <Fact>
    Public Sub CustomersOrdersOfTodayCarryTheirStatus()
        Dim cc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO SalesOrderHeader (OrderNumber, CustomerCode, OrderDate, Status) VALUES (@p0, @p1, @p2, 0)", "SC" & cc, cc, Date.Today)
                Using reader = ShopDb.Open()
                    Assert.Contains("Status=""Pending""", SalesOrderHeader.GetOrderHeader(reader, cc))
                End Using
            Finally
                ShopDb.Run(con, "DELETE FROM SalesOrderHeader WHERE CustomerCode = @p0", cc)
            End Try
        End Using
    End Sub

End Class
