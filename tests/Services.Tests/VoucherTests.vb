Imports Fennoren.Win.DShopaid.Helper

' Supplier notes and challans, and batches restored from history (CalcUtil.UpdateCreditDebitNote,
' CancelSupplierDC, UpdateCurMonthBatchFromHistory) on the shop database.
<Collection("Shop")>
Public Class VoucherTests
    Public Sub New()
        Shop.Start()
    End Sub

    ' A supplier credit note raised without a tax code is worth its whole amount before tax.
    <Fact>
    Public Sub NoteWithoutTaxKeepsItsGrossAmount()
        ' sup is unique through the fresh key; no starts empty and is read back as the note's
        ' TransNo, so the call is expected to set it.
        Dim sup = "S" & ShopDb.NewCode(), day = Date.Today, no = ""
        ' dlg collects the dialog texts, which the assert below uses as its message so a failed
        ' call reports them.
        Using con = ShopDb.Open(), work = ShopDb.Open(), dlg As New Dialogs(),
              opts = New Shop.Options(con).Set(9, "Live Statistics Updation In FacPack", "0").Set(1, "Use Operating Date", "0").Set(4, "Chnge_crdb_Termno", "0")
            Try
                ' The SCN counter for terminal 1 is added only when missing and left in place, so
                ' runs on a kept database share it.
                ShopDb.Run(con, "INSERT INTO NumberSeries4Terminal (TerminalNo, SeriesName, LastBillNo) SELECT 1, 'SCN', 0 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM NumberSeries4Terminal WHERE TerminalNo = 1 AND SeriesName = 'SCN')")
                ' The supplier's statistics row is keyed to the first of the current month, with
                ' no pending notes yet.
                ShopDb.Run(con, "INSERT INTO SupplierTrans (Suppliercode, MonthOfStatistics, NoOfPendingCreditDebitNote, PendingCreditDebitNoteValue) VALUES (@p0, @p1, 0, 0)", sup, New Date(day.Year, day.Month, 1))
                Using tr = work.BeginTransaction()
                    Assert.True(CalcUtil.UpdateCreditDebitNote(work, tr, 26, sup, 2, "Rate difference", 250, day, no), String.Join(" | ", dlg.Seen))
                    tr.Commit()
                End Using
                ' The 250 passed in comes back whole as the gross amount, with no tax added.
                Assert.Equal(250.0, CDbl(ShopDb.Scalar(con, "SELECT GrossAmount FROM SCreditDebitNote WHERE TransNo = @p0", no)))
                Assert.Equal(0.0, CDbl(ShopDb.Scalar(con, "SELECT TaxAmount FROM SCreditDebitNote WHERE TransNo = @p0", no)))
            Finally
                ShopDb.Run(con, "DELETE FROM SCreditDebitNote WHERE SupplierCode = @p0", sup)
                ShopDb.Run(con, "DELETE FROM SupplierTrans WHERE Suppliercode = @p0", sup)
            End Try
        End Using
    End Sub

    ' A cancelled supplier challan takes back from the month's product figures the units it
    ' brought, not the least stock its batch held.
    <Fact>
    Public Sub CancelledChallanTakesBackItsOwnUnits()
        ' Every key comes from one fresh code: for 123456789, dc is 56789, the supplier S123456789
        ' and the series D789.
        Dim code = ShopDb.NewCode(), dc = code Mod 100000, sup = "S" & code, series = "D" & (code Mod 1000)
        ' transNo joins series, 01 and dc padded to six digits: D789, 01 and 056789 give
        ' D78901056789.
        Dim transNo = series & "01" & Format(dc, "000000"), day = Date.Today, month = New Date(day.Year, day.Month, 1)
        ' Only con is opened, because CancelSupplierDC is given no connection or transaction; dlg
        ' is built with DialogResult.Yes.
        Using con = ShopDb.Open(), dlg As New Dialogs(Windows.Forms.DialogResult.Yes),
              opts = New Shop.Options(con).Set(5, "SupplierDC Cancellation Days", "5").Set(5, "Maintain TempStock In", "0").Set(1, "ItemCostPercentage", "85").Set(1, "Use Operating Date", "0")
            Try
                Shop.NewTax(con, code, 5)
                ' A series for TransID 17 is added only when none exists, and the next line gives
                ' terminal 1 a counter for whichever series holds that ID.
                ShopDb.Run(con, "INSERT INTO NumberSeries (SeriesID, TransID, SeriesName, IsActive) SELECT @p0, 17, 'DCR', 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM NumberSeries WHERE TransID = 17)", code)
                ShopDb.Run(con, "INSERT INTO NumberSeries4Terminal (TerminalNo, SeriesName, LastBillNo) SELECT 1, n.SeriesName, 0 FROM NumberSeries n WHERE n.TransID = 17 AND NOT EXISTS (SELECT 1 FROM NumberSeries4Terminal t WHERE t.TerminalNo = 1 AND t.SeriesName = n.SeriesName)")
                ShopDb.Run(con, "INSERT INTO Products (ProductCode, ProductName, AllowNegativeStock, SalesTaxCode, PurchaseTaxCode) VALUES (@p0, 'Gauze', 0, @p0, @p0)", code)
                ShopDb.Run(con, "INSERT INTO Batches (BatchCode, ProductCode, Stock, FreeStock, DisStock, DCTemporaryStock, BatchDescription, MRP, SalePrice, SaleUnit, PurchasePrice, PurchaseUnit, ItemCost, LocationId, SalesTaxCode, PurchaseTaxCode) " &
                           "VALUES (@p0, @p0, 20, 0, 0, 8, 'GZ1', 12, 10, 1, 8, 1, 8, 1, @p0, @p0)", code)
                ' An open challan (TransactionValidity 0) with one line bringing 5 units into the
                ' batch, worth 40 with 2 tax.
                ShopDb.Run(con, "INSERT INTO PendingSupplierDCHeader (ID, DCNumber, DCDate, SupplierCode, SeriesName, SeriesTransID, TransactionValidity, TransNo) VALUES (@p0, @p1, @p2, @p3, @p4, 19, 0, @p5)", code, dc, day, sup, series, transNo)
                ShopDb.Run(con, "INSERT INTO PendingSupplierDCDetail (ID, DCNumber, DCDate, SupplierCode, ProductCode, Quantity, BatchCode, PurchaseUnit, ProdDis, FreeQty, SeriesName, SeriesTransID, TransactionValidity, TotalAmount, TotalTax, TransNo) " &
                           "VALUES (@p0, @p1, @p2, @p3, @p0, 5, @p0, 1, 0, 0, @p4, 19, 0, 40, 2, @p5)", code, dc, day, sup, series, transNo)
                ' Month figures matching the batch and challan: stock in hand 20, 5 units issued
                ' worth 40 with tax 2, temporary stock 8.
                ShopDb.Run(con, "INSERT INTO ProductTrans (ProductCode, MonthOfStatistics, StockInHand, DCIssuedQuantity, DCIssuedValue, DCIssuedVAT, DCTemporaryStock) VALUES (@p0, @p1, 20, 5, 40, 2, 8)", code, month)
                Assert.True(CalcUtil.CancelSupplierDC(dc, day, series), String.Join(" | ", dlg.Seen))
                ' Cancelling takes the challan's 5 units back: batch stock and stock in hand 20 -
                ' 5 = 15, temporary stock 8 - 5 = 3, and the header's TransactionValidity is set.
                Assert.Equal(15.0, New Fennoren.DShopaid.Data4Sql.Batch("BatchCode = " & code, con).Stock)
                Assert.Equal(15.0, CDbl(ShopDb.Scalar(con, "SELECT StockInHand FROM ProductTrans WHERE ProductCode = @p0", code)))
                Assert.Equal(3.0, CDbl(ShopDb.Scalar(con, "SELECT DCTemporaryStock FROM ProductTrans WHERE ProductCode = @p0", code)))
                Assert.True(CBool(ShopDb.Scalar(con, "SELECT TransactionValidity FROM PendingSupplierDCHeader WHERE ID = @p0", code)))
            Finally
                ' Cleanup also removes the supplier's statistics, the series made here by SeriesID
                ' (one that already existed stays) and the cancellation entry under transNo.
                ShopDb.Run(con, "DELETE FROM PendingSupplierDCHeader WHERE ID = @p0", code)
                ShopDb.Run(con, "DELETE FROM PendingSupplierDCDetail WHERE ID = @p0", code)
                For Each t In {"Batches", "H_Batches", "MonthEndBatches", "ProductTrans", "Products"}
                    ShopDb.Run(con, "DELETE FROM " & t & " WHERE ProductCode = @p0", code)
                Next
                ShopDb.Run(con, "DELETE FROM SupplierTrans WHERE SupplierCode = @p0", sup)
                ShopDb.Run(con, "DELETE FROM NumberSeries WHERE SeriesID = @p0", code)
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode = @p0", code)
                ShopDb.Run(con, "DELETE FROM CancelledOrModifiedTransactionDetails WHERE TransNo = @p0", transNo)
            End Try
        End Using
    End Sub

    ' A batch brought back from history keeps its dates as they were, whatever the culture.
    <Fact>
    Public Sub RestoredBatchKeepsItsDates()
        ' VB date literals are always month first, so received is the same in any culture; its day
        ' is above 12 and it has a time, so a swapped day and month or a lost time cannot match.
        Dim code = ShopDb.NewCode(), received = #5/25/2026 2:30:00 PM#
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Using con = ShopDb.Open(), work = ShopDb.Open()
            Try
                ShopDb.Run(con, "INSERT INTO H_Batches (BatchCode, ProductCode, Stock, FreeStock, DisStock, BatchDescription, MRP, SalePrice, SaleUnit, ItemCost, LocationId, LastReceivedDate, FirstRecivedDate) " &
                           "VALUES (@p0, @p0, 4, 0, 0, 'HB1', 12, 10, 1, 8, 1, @p1, @p1)", code, received)
                ' The culture changes only around the restore and is set back before the asserts,
                ' and again in the Finally in case the call throws.
                Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
                Using tr = work.BeginTransaction()
                    CalcUtil.UpdateCurMonthBatchFromHistory(Nothing, code, work, tr)
                    tr.Commit()
                End Using
                Threading.Thread.CurrentThread.CurrentCulture = culture
                Assert.Equal(received, CDate(ShopDb.Scalar(con, "SELECT LastReceivedDate FROM Batches WHERE BatchCode = @p0", code)))
                Assert.Equal(received, CDate(ShopDb.Scalar(con, "SELECT FirstRecivedDate FROM Batches WHERE BatchCode = @p0", code)))
                ' The batch has moved: it is in Batches with both dates as they were, and its
                ' history row is gone.
                Assert.Equal(0L, CLng(ShopDb.Scalar(con, "SELECT COUNT(*) FROM H_Batches WHERE BatchCode = @p0", code)))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
                ShopDb.Run(con, "DELETE FROM Batches WHERE BatchCode = @p0", code)
                ShopDb.Run(con, "DELETE FROM H_Batches WHERE BatchCode = @p0", code)
            End Try
        End Using
    End Sub
End Class
