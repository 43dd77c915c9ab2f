Imports Fennoren.DShopaid.Data4Sql

' Month-end and day-end statistics (025 MonthEndBatch, DayEnd, TransactionalMonthlyTables).
<Collection("Shop")>
Public Class MonthEndTests
    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so Shop.Start runs before every one.
    ''' </summary>
    Public Sub New()
        Shop.Start()
    End Sub

    ' Stock a back-dated bill gives back lands in every month-end row from the bill's month up
    ' to the month of the statistics (rows made where missing); the current month is the live
    ' batch's.
    <Fact>
    Public Sub GivenBackStockReachesThePastMonthEnds()
        ' One new code gives the product. The batch and the sale line take the next two numbers,
        ' and the bill number is "SB" plus the code.
        Dim pc = ShopDb.NewCode(), bc = pc + 1, ln = pc + 2, bill = "SB" & pc
        Dim billDay = New Date(2026, 3, 17)
        Using con = ShopDb.Open()
            Try
                Shop.NewTax(con, pc, 5)
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName) VALUES (@p0, 'Antacid')", pc)
                ShopDb.Run(con, "INSERT INTO SaleInformation (SeriesTransID, BillDate, BNumber, CheckFreeStockInBill, CheckBatchFreeStock, Transactionvalidity) VALUES (1, @p0, @p1, 0, 0, 0)", billDay, bill)
                ShopDb.Run(con, "INSERT INTO ProductSaleInformation (ID, SeriesTransID, BNumber, Transactiondate, Productcode, Batchcode, Batchdescription, Quantity, Freequantity, Schemecode, FreeTag, MRP, Saleunit, Locationid, Salestaxcode, PurchaseTaxCode) " &
                           "VALUES (@p0, 1, @p1, @p2, @p3, @p4, 'AN1', 4, 1, 0, 0, 20, 1, 1, @p3, @p3)", ln, bill, billDay, pc, bc)
                ' March already has a month-end row holding 10; April and May have none.
                ShopDb.Run(con, "INSERT INTO MonthEndBatches (MonthofStatistics, BatchCode, ProductCode, Stock, FreeStock, DisStock, SalesTaxCode, PurchaseTaxCode, SaleUnit, PurchaseUnit) VALUES ('2026-03-01', @p0, @p1, 10, 0, 0, @p1, @p1, 1, 1)", bc, pc)
                ' The statistics month is May 2026. The 4 and 1 passed match the line's quantity
                ' and free quantity, and their sum of 5 is the stock the checks expect back: March
                ' 10 + 5 = 15, April made with 5, and May left to the live batch.
                MonthEndBatch.UpdateMonthEndStatistics(New Date(2026, 5, 1), bc, billDay, ln, 1, 4, 1, 0, 85, False, con)
                Assert.Equal(15.0, CDbl(ShopDb.Scalar(con, "SELECT Stock FROM MonthEndBatches WHERE BatchCode = @p0 AND MonthofStatistics = '2026-03-01'", bc)))
                Assert.Equal(5.0, CDbl(ShopDb.Scalar(con, "SELECT Stock FROM MonthEndBatches WHERE BatchCode = @p0 AND MonthofStatistics = '2026-04-01'", bc)))
                Assert.Equal(0L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM MonthEndBatches WHERE BatchCode = @p0 AND MonthofStatistics = '2026-05-01'", bc)))
                ' The April row made by the update carries the sale line's batch description
                ' "AN1".
                Assert.Equal("AN1", CStr(ShopDb.Scalar(con, "SELECT BatchDescription FROM MonthEndBatches WHERE BatchCode = @p0 AND MonthofStatistics = '2026-04-01'", bc)))
            Finally
                ' Cleanup removes every month-end row of the batch, including the rows the update
                ' made.
                ShopDb.Run(con, "DELETE FROM MonthEndBatches WHERE BatchCode = @p0", bc)
                ShopDb.Run(con, "DELETE FROM ProductSaleInformation WHERE ID = @p0", ln)
                ShopDb.Run(con, "DELETE FROM SaleInformation WHERE BNumber = @p0", bill)
                ShopDb.Run(con, "DELETE FROM Products WHERE ProductCode = @p0", pc)
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", pc)
            End Try
        End Using
    End Sub

    ' The day's figures become the previous days' at day end; the day is then known as done.
    <Fact>
    Public Sub DayEndMovesTheDaysFiguresToThePreviousDays()
        Dim code = ShopDb.NewCode(), div = "D" & code, sup = "S" & code
        ' Adding code Mod 3000 days (about 8.2 years) puts day between 2040 and early 2048. month
        ' is the first day of day's month.
        Dim day = New Date(2040, 1, 1).AddDays(code Mod 3000), month = New Date(day.Year, day.Month, 1)
        Using con = ShopDb.Open()
            Try
                ' day is recorded as processed while the next day has no DayEnd row, which gives
                ' the True and False pair below.
                ShopDb.Run(con, "INSERT INTO DayEnd (DayendDate, DayEndTime, Processed) VALUES (@p0, @p0, 1)", day)
                ' Today's figures (100, 5, 60) and the previous days' figures (900, 45, 240) are
                ' chosen so the sums are easy to check.
                ShopDb.Run(con, "INSERT INTO DivisionTrans (DivisionCode, MonthOfStatistics, Salevaluetoday, Salevaluepreviousday, SalesTaxcollectedtoday, SalesTaxcollecteduptopreviousday, Purchasevaluetoday, Purchasevaluepreviousday) VALUES (@p0, @p1, 100, 900, 5, 45, 60, 240)", div, month)
                ShopDb.Run(con, "INSERT INTO SupplierTrans (Suppliercode, MonthOfStatistics, Purchasevaluetoday, Purchasevalueuptopreviousday, Taxpaidtoday, Taxpaiduptopreviousday) VALUES (@p0, @p1, 70, 30, 7, 3)", sup, month)
                Assert.True(DayEnd.IsDayEndProcessed(day, con))
                Assert.False(DayEnd.IsDayEndProcessed(day.AddDays(1), con))
                ' IsTransForPrevDay is expected True before the move and False after it.
                Assert.True(DayEnd.IsTransForPrevDay(day, con))
                DayEnd.UpdateTransForPrevDay(day, month, con)
                Assert.False(DayEnd.IsTransForPrevDay(day, con))
                Using rd = New SqlCommand("SELECT Salevaluetoday, Salevaluepreviousday, SalesTaxcollecteduptopreviousday, Purchasevaluepreviousday FROM DivisionTrans WHERE DivisionCode = '" & div & "'", con).ExecuteReader()
                    rd.Read()
                    ' Each previous-day figure gains today's: 900 + 100 = 1000, 45 + 5 = 50 and
                    ' 240 + 60 = 300. Today's sale value falls to 0.
                    Assert.Equal({0.0, 1000.0, 50.0, 300.0}, {rd.GetDouble(0), rd.GetDouble(1), rd.GetDouble(2), rd.GetDouble(3)})
                End Using
                ' The supplier's figures move the same way: 30 + 70 = 100.
                Assert.Equal(100.0, CDbl(ShopDb.Scalar(con, "SELECT Purchasevalueuptopreviousday FROM SupplierTrans WHERE Suppliercode = @p0", sup)))
                Assert.Equal(day, DayEnd.GetLastProcessDate(con))
            Finally
                ShopDb.Run(con, "DELETE FROM DayEnd WHERE DayendDate = @p0", day)
                ShopDb.Run(con, "DELETE FROM DivisionTrans WHERE DivisionCode = @p0", div)
                ShopDb.Run(con, "DELETE FROM SupplierTrans WHERE Suppliercode = @p0", sup)
            End Try
        End Using
    End Sub

    ' A back-dated credit bill raises the customer's closing balance of its month and every
    ' month after, and the opening balance of the months after.
    <Fact>
    Public Sub BackDatedBillCarriesIntoLaterBalances()
        Dim cc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ' March, April and May each open and close at 100, with one pending bill.
                For Each m In {3, 4, 5}
                    ShopDb.Run(con, "INSERT INTO CustomerTrans (Customercode, MonthOfStatistics, OpeningBalance, ClosingBalance, NoofPendingBill) VALUES (@p0, @p1, 100, 100, 1)", cc, New Date(2026, m, 1))
                Next
                Using tr = con.BeginTransaction()
                    ' A bill of 50 dated 20 March is applied with 1 May as the statistics month.
                    ' This runs inside a transaction that is committed before anything is read.
                    CustomerTrans.UpdateClosingBalance(cc, "SB9", New Date(2026, 3, 20), New Date(2026, 5, 1), 50, 1, con, tr)
                    tr.Commit()
                End Using
                Dim bal = Function(m As Integer, col As String) CDbl(ShopDb.Scalar(con, "SELECT " & col & " FROM CustomerTrans WHERE Customercode = @p0 AND MonthOfStatistics = @p1", cc, New Date(2026, m, 1)))
                ' Worked out: March opens at 100 and closes at 150, and April opens and closes at
                ' 150. May opens at 150, while its closing stays 100 and its pending bills go from
                ' 1 to 2.
                Assert.Equal({100.0, 150.0, 150.0}, {bal(3, "OpeningBalance"), bal(4, "OpeningBalance"), bal(5, "OpeningBalance")})
                Assert.Equal({150.0, 150.0, 100.0}, {bal(3, "ClosingBalance"), bal(4, "ClosingBalance"), bal(5, "ClosingBalance")})
                Assert.Equal(2.0, bal(5, "NoofPendingBill"))
                ' The condition is passed as SQL text with the code unquoted. April's row is
                ' found; June never had a row inserted.
                Assert.True(CustomerTrans.IsMonthTransExists(New Date(2026, 4, 1), con, Nothing, "Customercode = " & cc))
                Assert.False(CustomerTrans.IsMonthTransExists(New Date(2026, 6, 1), con, Nothing, "Customercode = " & cc))
            Finally
                ShopDb.Run(con, "DELETE FROM CustomerTrans WHERE Customercode = @p0", cc)
            End Try
        End Using
    End Sub

    ' A back-dated change to the customer's last bill of its month, made on the 20th, leaves the
    ' month without a last bill, for the batch process to fill in again.
    <Fact>
    Public Sub ChangedLastBillIsNoLongerTheMonthsLastBill()
        Dim cc = ShopDb.NewCode()
        Using con = ShopDb.Open()
            Try
                ' LastBillDate is given as month-first text for 20 March 2026. LastBillNumber
                ' "SB9" is the bill changed below.
                ShopDb.Run(con, "INSERT INTO CustomerTrans (Customercode, MonthOfStatistics, OpeningBalance, ClosingBalance, NoofPendingBill, LastBillDate, LastBillNumber) VALUES (@p0, @p1, 100, 100, 1, '03/20/26', 'SB9')", cc, New Date(2026, 3, 1))
                Using tr = con.BeginTransaction()
                    ' The call uses the same bill and date, 50 as the amount, 0 as the last
                    ' argument, and March as the statistics month.
                    CustomerTrans.UpdateClosingBalance(cc, "SB9", New Date(2026, 3, 20), New Date(2026, 3, 1), 50, 0, con, tr)
                    tr.Commit()
                End Using
                ' Both last-bill cells must be NULL on every row of the customer afterwards.
                Assert.Equal(0L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM CustomerTrans WHERE Customercode = @p0 AND (LastBillDate IS NOT NULL OR LastBillNumber IS NOT NULL)", cc)))
            Finally
                ShopDb.Run(con, "DELETE FROM CustomerTrans WHERE Customercode = @p0", cc)
            End Try
        End Using
    End Sub

    ' A batch first seen in an earlier month gets a month-end row for each month from that one up
    ' to the last, also where the program runs with month-first dates.
    <Fact>
    Public Sub MonthEndBatchesFollowTheMonthsUnderMonthFirstDates()
        Dim pc = ShopDb.NewCode(), bc = pc + 1
        ' first is the first day of the month two months before today, as Util.GetDate gives
        ' today. The batch is then placed on first's 10th day.
        Dim today = Fennoren.Win.DShopaid.Helper.Util.GetDate(), first = New Date(today.Year, today.Month, 1).AddMonths(-2)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Using con = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName) VALUES (@p0, 'Antacid')", pc)
                ShopDb.Run(con, "INSERT INTO Batches (BatchCode, ProductCode, Stock, FreeStock, DisStock, BatchDescription) VALUES (@p0, @p1, 10, 0, 0, 'AN1')", bc, pc)
                ' en-US reads dates month first. The culture is changed only around the call and
                ' is restored before the asserts.
                Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.GetCultureInfo("en-US")
                Using tr = con.BeginTransaction()
                    ' For a today of 15 May, first is 1 March and the date passed is 10 March. The
                    ' asserts then expect two rows, one of them for 1 March.
                    Fennoren.Win.DShopaid.Helper.Util.CreateMonthEndBatches(first.AddDays(9), pc, bc, con, tr)
                    tr.Commit()
                End Using
                Threading.Thread.CurrentThread.CurrentCulture = culture
                Assert.Equal(2L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM MonthEndBatches WHERE BatchCode = @p0", bc)))
                Assert.Equal(1L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM MonthEndBatches WHERE BatchCode = @p0 AND MonthofStatistics = @p1", bc, first)))
            Finally
                ' The culture is restored again here in case the call throws while en-US is still
                ' set.
                Threading.Thread.CurrentThread.CurrentCulture = culture
                ShopDb.Run(con, "DELETE FROM MonthEndBatches WHERE BatchCode = @p0", bc)
                ShopDb.Run(con, "DELETE FROM Batches WHERE BatchCode = @p0", bc)
                ShopDb.Run(con, "DELETE FROM Products WHERE ProductCode = @p0", pc)
            End Try
        End Using
    End Sub
End Class
