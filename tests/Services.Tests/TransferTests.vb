Imports Fennoren.Win.DShopaid.Helper

' Stock moved to another location (FormUtil.UpdateBatchAndIT) on the shop database.
<Collection("Shop")>
Public Class TransferTests
    Public Sub New()
        Shop.Start()
    End Sub

    ' Part of a batch (4 and 1 free), then the rest, moves into new batches: the product keeps
    ' all its stock and free stock.
    <Fact>
    Public Sub TransferToNewBatchesKeepsTheStock()
        ' pc is the product code and also the tax code; bc = pc + 1 is the batch code, so one
        ' fresh key names every row the test makes and the cleanup finds them all.
        Dim pc = ShopDb.NewCode(), bc = pc + 1
        ' Setup and asserts go through con, while the transfer runs on work inside tr, so the
        ' asserts read only what the Commit made final; opts is disposed with the connections when
        ' the test ends.
        Using con = ShopDb.Open(), work = ShopDb.Open(),
              opts = New Shop.Options(con).Set(7, "ApprovalBasedInternalTransfer", "0").Set(1, "ItemCostPercentage", "85")
            Try
                Shop.NewTax(con, pc, 5)
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, AllowNegativeStock) VALUES (@p0, 'Bandage', 0)", pc)
                ' One batch of 10 units and 2 free at location 1, taxed with the tax made above.
                ShopDb.Run(con, "INSERT INTO Batches (BatchCode, ProductCode, Stock, FreeStock, DisStock, BatchDescription, MRP, SalePrice, SaleUnit, PurchasePrice, PurchaseUnit, ItemCost, LocationId, SalesTaxCode, PurchaseTaxCode) " &
                           "VALUES (@p0, @p1, 10, 2, 0, 'BD1', 12, 10, 1, 8, 1, 8, 1, @p1, @p1)", bc, pc)
                Using tr = work.BeginTransaction()
                    ' Both calls share tr and are committed together.
                    FormUtil.UpdateBatchAndIT(work, tr, False, 2, bc, pc Mod 100000, "IT", -1, 4, 1)
                    FormUtil.UpdateBatchAndIT(work, tr, False, 2, bc, pc Mod 100000, "IT")
                    tr.Commit()
                End Using
                ' Summing over all of the product's batches counts the source and the new batches
                ' alike: 10 units and 2 free went in, so 10 and 2 must come out, however they are
                ' split.
                Assert.Equal(10.0, CDbl(ShopDb.Scalar(con, "SELECT SUM(Stock) FROM Batches WHERE ProductCode = @p0", pc)))
                Assert.Equal(2.0, CDbl(ShopDb.Scalar(con, "SELECT SUM(FreeStock) FROM Batches WHERE ProductCode = @p0", pc)))
            Finally
                ' Deleting by product code also catches rows the transfer wrote to the sale and
                ' statistics tables.
                For Each t In {"Batches", "ProductSaleInformation", "ProductTrans", "Products"}
                    ShopDb.Run(con, "DELETE FROM " & t & " WHERE ProductCode = @p0", pc)
                Next
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", pc)
            End Try
        End Using
    End Sub

    ' A whole batch moves (no quantity given) where free stock is kept apart (package 1): the
    ' transfer records carry the free stock that moved.
    <Fact>
    Public Sub WholeBatchTransferRecordsTheFreeStock()
        ' package keeps the shared Util.PackageId so the Finally can restore it for the other
        ' tests.
        Dim pc = ShopDb.NewCode(), bc = pc + 1, package = Util.PackageId
        Using con = ShopDb.Open(), work = ShopDb.Open(),
              opts = New Shop.Options(con).Set(7, "ApprovalBasedInternalTransfer", "0").Set(1, "ItemCostPercentage", "85")
            Try
                Util.PackageId = 1
                Shop.NewTax(con, pc, 5)
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, AllowNegativeStock) VALUES (@p0, 'Bandage', 0)", pc)
                ShopDb.Run(con, "INSERT INTO Batches (BatchCode, ProductCode, Stock, FreeStock, DisStock, BatchDescription, MRP, SalePrice, SaleUnit, PurchasePrice, PurchaseUnit, ItemCost, LocationId, SalesTaxCode, PurchaseTaxCode) " &
                           "VALUES (@p0, @p1, 10, 2, 0, 'BD1', 12, 10, 1, 8, 1, 8, 1, @p1, @p1)", bc, pc)
                Using tr = work.BeginTransaction()
                    ' The single call moves the batch's 2 free units in one go.
                    FormUtil.UpdateBatchAndIT(work, tr, False, 2, bc, pc Mod 100000, "IT")
                    tr.Commit()
                End Using
                ' The source batch's record shows the 2 free units leaving as -2, and the record
                ' of the batch they landed in, found as any other batch code of the product, shows
                ' +2.
                Assert.Equal(-2.0, CDbl(ShopDb.Scalar(con, "SELECT Freequantity FROM ProductSaleInformation WHERE ProductCode = @p0 AND Batchcode = @p1", pc, bc)))
                Assert.Equal(2.0, CDbl(ShopDb.Scalar(con, "SELECT Freequantity FROM ProductSaleInformation WHERE ProductCode = @p0 AND Batchcode <> @p1", pc, bc)))
            Finally
                Util.PackageId = package
                For Each t In {"Batches", "ProductSaleInformation", "ProductTrans", "Products"}
                    ShopDb.Run(con, "DELETE FROM " & t & " WHERE ProductCode = @p0", pc)
                Next
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", pc)
            End Try
        End Using
    End Sub

    ' Two batches merged on a day of last month: the stock of the one goes into the other, and
    ' the moves are priced from last month's snapshot of each batch.
    <Fact>
    Public Sub BatchesMergedOnADayOfLastMonthKeepTheStock()
        Dim pc = ShopDb.NewCode(), bc = pc + 1
        Dim lastMonth = Date.Today.AddMonths(-1)
        Using con = ShopDb.Open(), work = ShopDb.Open(), opts = New Shop.Options(con).Set(1, "Use Operating Date", "0")
            Try
                Shop.NewTax(con, pc, 5)
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, AllowNegativeStock) VALUES (@p0, 'Gauze', 0)", pc)
                ShopDb.Run(con, "INSERT INTO Batches (BatchCode, ProductCode, Stock, FreeStock, DisStock, BatchDescription, MRP, SalePrice, SaleUnit, PurchasePrice, PurchaseUnit, ItemCost, LocationId, SalesTaxCode, PurchaseTaxCode) " &
                           "VALUES (@p0, @p2, 5, 0, 0, 'G1', 12, 10, 1, 8, 1, 8, 1, @p2, @p2), (@p1, @p2, 3, 0, 0, 'G2', 12, 10, 1, 8, 1, 8, 1, @p2, @p2)", bc, bc + 1, pc)
                Using tr = work.BeginTransaction()
                    Call New CalcUtil().SingleMergeBatches(pc, bc + 1, work, tr, lastMonth, "Merge")
                    tr.Commit()
                End Using
                ' 5 + 3 = 8: the product total is unchanged and all of it sits in bc + 1, leaving
                ' nothing in bc; the two sale-information rows are the moves.
                Assert.Equal(8.0, CDbl(ShopDb.Scalar(con, "SELECT SUM(Stock) FROM Batches WHERE ProductCode = @p0", pc)))
                Assert.Equal(8.0, CDbl(ShopDb.Scalar(con, "SELECT Stock FROM Batches WHERE BatchCode = @p0", bc + 1)))
                Assert.Equal(2L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM ProductSaleInformation WHERE ProductCode = @p0", pc)))
            Finally
                ' History and month-end batch tables are cleared too, so rows the back-dated merge
                ' writes there leave with the product code.
                For Each t In {"Batches", "H_Batches", "MonthEndBatches", "ProductSaleInformation", "Products"}
                    ShopDb.Run(con, "DELETE FROM " & t & " WHERE ProductCode = @p0", pc)
                Next
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", pc)
            End Try
        End Using
    End Sub
End Class
