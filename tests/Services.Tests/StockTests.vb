Imports Fennoren.DShopaid
Imports Fennoren.DShopaid.Data4Sql

' Stock and batches (025 Batch, Product, BGBatch, ExpiryBatch; 024 Util.ExecuteSP) on the shop database.
<Collection("Shop")>
Public Class StockTests

    ''' <summary>
    ''' Each product is given a unique name from its code, and AllowNegativeStock is 0.
    ''' </summary>
    Private Shared Sub NewProduct(con As IDbConnection, code As Integer)
        ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, AllowNegativeStock) VALUES (@p0, @p1, 0)", code, "Item " & code)
    End Sub

    ''' <summary>
    ''' Every batch gets the same prices: MRP 12.5, sale price 10, sale unit 1, item cost 8,
    ''' location 1. Only stock and free stock vary between tests.
    ''' </summary>
    Private Shared Sub NewBatch(con As IDbConnection, bc As Integer, pc As Integer, stock As Double, free As Double)
        ShopDb.Run(con, "INSERT INTO Batches (BatchCode, ProductCode, Stock, FreeStock, DisStock, BatchDescription, MRP, SalePrice, SaleUnit, ItemCost, LocationId) " &
                   "VALUES (@p0, @p1, @p2, @p3, 0, @p4, 12.5, 10, 1, 8, 1)", bc, pc, stock, free, "B" & bc)
    End Sub

    Private Shared Sub Clean(con As IDbConnection, pc As Integer)
        ' Each table in the list is cleared for the test's product code only, so rows that other
        ' runs keep are left alone.
        For Each t In {"Batches", "h_Batches", "MonthEndBatches", "ProductTrans", "BillFreeDetails", "ProductSaleInformation", "PurchaseTrans", "Products"}
            ShopDb.Run(con, "DELETE FROM " & t & " WHERE ProductCode = @p0", pc)
        Next
    End Sub

    ' A bc given back by a cancelled bill is made again from the bill's ln (its prices,
    ' bc text, place), with the stock handed in; a second call leaves it as it is.
    <Fact>
    Public Sub CreateNewBatchMakesTheBatchOfASaleLineOnce()
        Dim pc = ShopDb.NewCode(), bc = ShopDb.NewCode(), ln = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                NewProduct(con, pc)
                ' The line's values differ from NewBatch's fixed ones (MRP 25, item cost 15.5,
                ' location 2), so the assertions can show that the batch took its values from this
                ' line.
                ShopDb.Run(con, "INSERT INTO ProductSaleInformation (ID, Productcode, Batchcode, Batchdescription, Expirydate, MRP, SalePrice, Saleunit, Itemcost, Locationid, Quantity) " &
                           "VALUES (@p0, @p1, @p2, 'LOT-7', '2027-03-31', 25, 20, 10, 15.5, 2, 4)", ln, pc, bc)
                ' The call passes the batch code, the sale line ID, mode 1 for a sale line, stock
                ' 6 and free stock 1, with no transaction.
                Batch.CreateNewBatch(bc, ln, 1, 6, 1, 0, con, Nothing)
                ' The second call asks for stock 99, yet the batch keeps its stock of 6, which
                ' shows that an existing batch is left as it is.
                Batch.CreateNewBatch(bc, ln, 1, 99, 0, 0, con, Nothing)
                Dim b As New Batch("BatchCode = " & bc, con)
                Assert.Equal(pc, b.ProductCode)
                Assert.Equal(6.0, b.Stock)
                Assert.Equal(1.0, b.FreeStock)
                Assert.Equal("LOT-7", b.BatchDescription)
                Assert.Equal(25.0, b.MRP)
                Assert.Equal(15.5, b.ItemCost)
                Assert.Equal(2, b.LocationId)
                Assert.Equal(New Date(2027, 3, 31), b.ExpiryDate)
            Finally
                Clean(con, pc)
            End Try
        End Using
    End Sub

    ' A goods receipt ln (mode other than 1) is read from the purchase lines, live or history.
    <Fact>
    Public Sub CreateNewBatchTakesAPurchaseLineFromHistory()
        Dim pc = ShopDb.NewCode(), bc = ShopDb.NewCode(), ln = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                NewProduct(con, pc)
                ' The purchase line is written only to the history table, so the batch can be
                ' found only through h_PurchaseTrans.
                ShopDb.Run(con, "INSERT INTO h_PurchaseTrans (ID, Productcode, Batchcode, Batchdescription, MRP, Saleprice, Saleunit, Purchaseprice, Purchaseunit, Itemcost, Locationid) " &
                           "VALUES (@p0, @p1, @p2, 'P-1', 30, 27, 1, 20, 1, 21, 1)", ln, pc, bc)
                Batch.CreateNewBatch(bc, ln, 2, 12, 0, 0, con, Nothing)
                Dim b As New Batch("BatchCode = " & bc, con)
                Assert.Equal(12.0, b.Stock)
                ' The purchase price 20 comes from the line's Purchaseprice, not from its Itemcost
                ' of 21.
                Assert.Equal(20.0, b.PurchasePrice)
                Assert.Equal(27.0, b.SalePrice)
            Finally
                ' h_PurchaseTrans is not in Clean's list of tables, so it is cleared here.
                ShopDb.Run(con, "DELETE FROM h_PurchaseTrans WHERE ProductCode = @p0", pc)
                Clean(con, pc)
            End Try
        End Using
    End Sub

    ' A pc's stock is the sum over its batches, now or at a month's end.
    <Fact>
    Public Sub GetTotalStockSumsTheBatchesNowAndAtAMonthEnd()
        Dim pc = ShopDb.NewCode(), b1 = ShopDb.NewCode(), b2 = b1 + 1
        Using con = ShopDb.Open()
            Try
                NewProduct(con, pc)
                NewBatch(con, b1, pc, 7, 0)
                NewBatch(con, b2, pc, 5.5, 2)
                ' The total is 7 + 5.5 = 12.5. The free stock of 2 in the second batch is not
                ' added.
                Assert.Equal(12.5, Product.GetTotalStock(pc, con))
                Assert.True(Batch.CheckStockAvailable(con))
                ' A run dated 1 June 2026 writes rows dated 1 May 2026, the month before, with one
                ' row for each of the two batches.
                Batch.CreateMonthEndBatch(New Date(2026, 6, 1), con, Nothing, "ProductCode = " & pc)
                Assert.Equal(2L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM MonthEndBatches WHERE ProductCode = @p0 AND MonthofStatistics = '2026-05-01'", pc)))
                Assert.Equal(12.5, Product.GetTotalStock(pc, New Date(2026, 5, 1), con))
                ' April has no month-end rows, so the total is 0 rather than an error; an unknown
                ' product below also gives 0.
                Assert.Equal(0.0, Product.GetTotalStock(pc, New Date(2026, 4, 1), con))
                Assert.Equal(0.0, Product.GetTotalStock(ShopDb.NewCode(), con))
            Finally
                Clean(con, pc)
            End Try
        End Using
    End Sub

    ' Free stock a bill takes from a pc's batches goes back to the same batches when the
    ' bill is cancelled, once; more than the batches hold is refused.
    <Fact>
    Public Sub FreeStockTakenByABillComesBackOnCancel()
        Dim pc = ShopDb.NewCode(), b1 = ShopDb.NewCode(), b2 = b1 + 1
        Dim bill = "SB" & pc, day = New Date(2026, 5, 6)
        Using con = ShopDb.Open()
            Try
                NewProduct(con, pc)
                NewBatch(con, b1, pc, 10, 3)
                NewBatch(con, b2, pc, 10, 4)
                ' Asking for 8 free units when the two batches hold 3 + 4 = 7 returns False. The
                ' next call still finds all 7, so the refused call took nothing.
                Assert.False(Batch.ReduceFreeStock(New Date(2026, 6, 1), bill, day, pc, 8, con))
                ' The 5 units come from b1 first (3, leaving 0) and then from b2 (2, leaving 2).
                Assert.True(Batch.ReduceFreeStock(New Date(2026, 6, 1), bill, day, pc, 5, con))
                Assert.Equal(0.0, New Batch("BatchCode = " & b1, con).FreeStock)
                Assert.Equal(2.0, New Batch("BatchCode = " & b2, con).FreeStock)
                ' Cancelling the bill returns the free stock to the same batches it came from: 3
                ' to b1 and 2 to b2.
                Assert.True(Batch.AddFreeStock(bill, day, con))
                Assert.Equal(3.0, New Batch("BatchCode = " & b1, con).FreeStock)
                Assert.Equal(4.0, New Batch("BatchCode = " & b2, con).FreeStock)
                ' A second cancel returns False and adds nothing, so b1 stays at 3.
                Assert.False(Batch.AddFreeStock(bill, day, con))
                Assert.Equal(3.0, New Batch("BatchCode = " & b1, con).FreeStock)
            Finally
                Clean(con, pc)
            End Try
        End Using
    End Sub

    ' The same procedure run by the shop program's Util.ExecuteSP gives the free stock back and
    ' reports the run a success.
    <Fact>
    Public Sub ExecuteSPReportsTheProcedureDone()
        Dim pc = ShopDb.NewCode(), bc = ShopDb.NewCode(), bill = "SB" & pc
        Using con = ShopDb.Open()
            Try
                NewProduct(con, pc)
                NewBatch(con, bc, pc, 10, 1)
                ' This record says the bill took 2 free units from the batch, whose free stock is
                ' now 1.
                ShopDb.Run(con, "INSERT INTO BillFreeDetails (BNumber, BillDate, ProductCode, BatchCode, FreeStock) VALUES (@p0, '2026-05-06', @p1, @p2, 2)", bill, pc, bc)
                Dim prm As New Fennoren.MyParameterCollection
                prm.Add(New Fennoren.MyParameter("@BNumber", bill))
                prm.Add(New Fennoren.MyParameter("@BillDate", New Date(2026, 5, 6)))
                ' The parameter names are those the procedure declares; @IsReserve is 0.
                prm.Add(New Fennoren.MyParameter("@IsReserve", 0))
                Assert.True(Fennoren.Win.DShopaid.Helper.Util.ExecuteSP("dsp_AddBatchFreeStock", prm, con))
                ' The procedure adds the 2 units recorded for the bill back to the batch's 1,
                ' giving 3.
                Assert.Equal(3.0, New Batch("BatchCode = " & bc, con).FreeStock)
            Finally
                Clean(con, pc)
            End Try
        End Using
    End Sub

    ' A month's pc statistics rows are made for the products that hold stock.
    <Fact>
    Public Sub CreateProductTransAddsTheMonthRowOfAStockedProduct()
        ' The product "empty" has no batch, so it holds no stock.
        Dim pc = ShopDb.NewCode(), empty = pc + 1, bc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                NewProduct(con, pc)
                NewProduct(con, empty)
                NewBatch(con, bc, pc, 4, 0)
                ' The rows are dated 1 July 2031, the same month as the date passed in, unlike the
                ' month-end batch calls, which write the month before.
                Product.CreateProductTrans(New Date(2031, 7, 1), con, Nothing, "Products.ProductCode IN (" & pc & "," & empty & ")")
                Assert.Equal(1L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM ProductTrans WHERE ProductCode = @p0 AND MonthOfStatistics = '2031-07-01'", pc)))
                Assert.Equal(0L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM ProductTrans WHERE ProductCode = @p0", empty)))
            Finally
                Clean(con, pc)
                Clean(con, empty)
                ' A ProductTrans row with product code 0 for the same month is removed as well.
                ShopDb.Run(con, "DELETE FROM ProductTrans WHERE ProductCode = 0 AND MonthOfStatistics = '2031-07-01'")
            End Try
        End Using
    End Sub
    ' Bulk-godown and expiry batches are carried into the month-end tables of the month before.
    <Fact>
    Public Sub BGAndExpiryBatchesGoToTheMonthEnd()
        Dim pc = ShopDb.NewCode(), bc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                NewProduct(con, pc)
                ShopDb.Run(con, "INSERT INTO BGBatches (BatchCode, ProductCode, Stock, FreeStock, DisStock, BatchDescription, MRP) VALUES (@p0, @p1, 40, 2, 0, 'BG1', 9)", bc, pc)
                ' GenBatchCode and BatchCode are both set to bc, and the expiry date falls in
                ' January 2026.
                ShopDb.Run(con, "INSERT INTO ExpiryBatches (GenBatchCode, BatchCode, ProductCode, Stock, FreeStock, DisStock, BatchDescription, ExpiryDate) VALUES (@p0, @p0, @p1, 3, 0, 0, 'EX1', '2026-01-31')", bc, pc)
                Assert.True(BGBatch.CheckStockAvailable(con))
                ' A run dated 1 March 2026 writes month-end rows dated 1 February 2026.
                BGBatch.CreateMonthEndBatch(New Date(2026, 3, 1), con, Nothing, "ProductCode = " & pc)
                Assert.Equal(40.0, CDbl(ShopDb.Scalar(con, "SELECT Stock FROM MonthEndBGBatches WHERE BatchCode = @p0 AND MonthofStatistics = '2026-02-01'", bc)))
                ' The last code is at least bc, because this test inserted an expiry batch with
                ' GenBatchCode bc.
                Assert.True(ExpiryBatch.GetLastCode(con) >= bc)
                ' This call has no filter, so it covers every expiry batch; only this product's
                ' row is checked.
                ExpiryBatch.CreateMonthEndExpiryBatch(New Date(2026, 3, 1), con)
                Assert.Equal(3.0, CDbl(ShopDb.Scalar(con, "SELECT Stock FROM MonthEndExpiryBatches WHERE ProductCode = @p0 AND MonthOfStatistics = '2026-02-01'", pc)))
            Finally
                ' These four tables are not in Clean's list, so they are cleared here before Clean
                ' runs.
                For Each t In {"BGBatches", "MonthEndBGBatches", "ExpiryBatches", "MonthEndExpiryBatches"}
                    ShopDb.Run(con, "DELETE FROM " & t & " WHERE ProductCode = @p0", pc)
                Next
                Clean(con, pc)
            End Try
        End Using
    End Sub
    ' A sale of 3 of a recipe product needing 2 of an ingredient each takes 6 of the ingredient,
    ' from its batches in turn, and counts 6 in the month's statistics.
    <Fact>
    Public Sub RecipeSaleTakesTheIngredientForEveryUnitSold()
        ' Shop.Start sets Util's shared server, database and user connection before Util.GetDate
        ' and the recipe update use Util.
        Shop.Start()
        Dim pc = ShopDb.NewCode(), rm = pc + 1, b1 = ShopDb.NewCode(), b2 = b1 + 1
        ' month is the first day of the current month, so the ProductTrans row below falls in the
        ' month the update works on.
        Dim today = Fennoren.Win.DShopaid.Helper.Util.GetDate(), month = New Date(today.Year, today.Month, 1)
        Using con = ShopDb.Open()
            Try
                ' The tax code equals pc and sets 5 percent local tax. NewTax also reloads the
                ' program's tax tables so the new code can be found.
                Shop.NewTax(con, pc, 5)
                NewProduct(con, pc)
                ' The ingredient's TotalStock of 15 matches its two batches, 5 + 10.
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, AllowNegativeStock, TotalStock, DoNotCheckStock, ProductTypeForProduction) VALUES (@p0, 'Sugar', 0, 15, 0, 0)", rm)
                NewBatch(con, b1, rm, 5, 0)
                NewBatch(con, b2, rm, 10, 0)
                ' Both ingredient batches get purchase unit 1, purchase price 6, and the new tax
                ' code as purchase and sales tax code.
                ShopDb.Run(con, "UPDATE Batches SET PurchaseUnit = 1, PurchaseTaxCode = @p1, PurchasePrice = 6, SalesTaxCode = @p1 WHERE ProductCode = @p0", rm, pc)
                ShopDb.Run(con, "INSERT INTO RecipeHeader (RecipeCode, RecipeName, BaseOutputProduct) VALUES (@p0, 'Syrup', @p0)", pc)
                ' The recipe, coded pc, has one detail line: 2 of ingredient rm for each unit.
                ShopDb.Run(con, "INSERT INTO RecipeDetails (ID, RecipeCode, ProductCode, Quantity, InputOrOutput) VALUES (@p0, @p0, @p1, 2, 0)", pc, rm)
                ' This is the ingredient's statistics row for the current month, opening with 15
                ' in hand and nothing sold.
                ShopDb.Run(con, "INSERT INTO ProductTrans (MonthofStatistics, ProductCode, StockinHand, OpeningStock, SaleQuantity) VALUES (@p0, @p1, 15, 15, 0)", month, rm)
                Using tr = con.BeginTransaction()
                    ' The last argument, 3, is the quantity sold, so 3 × 2 = 6 of the ingredient
                    ' are needed; the call returns "SUCCESS".
                    Assert.Equal("SUCCESS", Fennoren.Win.DShopaid.Helper.Util.UpdateStock4RecipeProducts(pc, con, tr, "SB01000001", today, 1, today, "SB", "1", "SB", 1, True, 3))
                    tr.Commit()
                End Using
                ' The 6 units take all 5 from b1 (leaving 0) and 1 from b2 (leaving 9).
                Assert.Equal({0.0, 9.0}, {CDbl(ShopDb.Scalar(con, "SELECT Stock FROM Batches WHERE BatchCode = @p0", b1)), CDbl(ShopDb.Scalar(con, "SELECT Stock FROM Batches WHERE BatchCode = @p0", b2))})
                ' Stock in hand falls from 15 to 15 − 6 = 9, and the sale quantity becomes 6.
                Assert.Equal(9.0, CDbl(ShopDb.Scalar(con, "SELECT StockinHand FROM ProductTrans WHERE ProductCode = @p0 AND MonthofStatistics = @p1", rm, month)))
                Assert.Equal(6.0, CDbl(ShopDb.Scalar(con, "SELECT SaleQuantity FROM ProductTrans WHERE ProductCode = @p0 AND MonthofStatistics = @p1", rm, month)))
            Finally
                ShopDb.Run(con, "DELETE FROM RecipeHeader WHERE RecipeCode = @p0", pc)
                ShopDb.Run(con, "DELETE FROM RecipeDetails WHERE RecipeCode = @p0", pc)
                Clean(con, pc)
                Clean(con, rm)
                ' The tax row created by NewTax, coded pc, is removed last.
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", pc)
            End Try
        End Using
    End Sub
End Class
