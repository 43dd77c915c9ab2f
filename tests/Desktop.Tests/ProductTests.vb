Imports FarPoint.Win.Spread
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.Win.DShopaid.Helper

' A product entered on the new product screen (NewProduct, as "new p" opens it after the licence
' check) with its unit, taxes and a batch with opening stock, saved by the screen's own OK.
<Collection("Shop")>
Public Class ProductTests

    ' The screen as "new p" opens it after the licence check: signed in, the tax codes loaded, a
    ' child of the main window.
    Private Shared Function Open() As NewProduct
        Shop.SignIn("devuser")
        Dim f As NewProduct = Nothing
        Shop.OnUi(Sub()
                      Fennoren.Util1.GetTaxInDataset(Util.UserCon)
                      f = New NewProduct
                      f.MdiParent = Shop.Main
                      f.Show()
                  End Sub)
        Shop.Settle()
        Assert.Empty(Shop.Messages())
        Return f
    End Function

    ' Types into the product sheet: row -> text; a "text|code" entry is a pick from the row's list
    ' (unit, taxes), which puts the code in the cell's Tag.
    Private Shared Function Save(f As NewProduct, entries As Dictionary(Of Integer, String)) As List(Of String)
        Shop.OnUi(Sub()
                      Dim sheet = Shop.Find(Of FpSpread)(f, "sprProduct").ActiveSheet
                      For Each e In entries
                          Dim parts = e.Value.Split("|"c)
                          sheet.Cells(e.Key, 1).Text = parts(0)
                          If parts.Length > 1 Then sheet.Cells(e.Key, 1).Tag = parts(1)
                      Next
                      Shop.Find(Of Button)(f, "btnOk").PerformClick()
                  End Sub)
        Shop.Settle()
        Return Shop.Messages()
    End Function

    Private Shared Function Entry() As Dictionary(Of Integer, String)
        Return New Dictionary(Of Integer, String) From {
            {1, "Paracetamol 500 Tab " & Guid.NewGuid().ToString("N").Substring(0, 8)},
            {6, "Strip|2"}, {7, "100"}, {8, "PB2401"}, {9, "12/28"},
            {13, "VAT 5%|2"}, {14, "10"}, {15, "25.5"}, {16, "VAT 5%|2"}, {17, "30"},
            {18, "89" & DateTime.Now.Ticks.ToString().Substring(6)}}
    End Function

    <Fact>
    Public Sub ProductWithUnitTaxAndBatchIsSaved()
        Dim seriesBefore = CInt(Shop.Scalar("SELECT LastBillNo FROM NumberSeries4Terminal WHERE TerminalNo = 1 AND SeriesName = 'SA'"))
        Dim f = Open()
        Dim entered = Entry()

        Dim shown = Save(f, entered)

        Assert.Single(shown)
        Assert.StartsWith("Product Added Successfully And Product Code ", shown(0))
        Dim code = CInt(shown(0).Substring("Product Added Successfully And Product Code ".Length))
        Assert.True(Shop.OnUi(Function() f.IsDisposed))
        Using con = Shop.Db()
            Dim p As New Product("ProductCode=" & code, con)
            Assert.Equal(entered(1), p.ProductName)
            Assert.Equal("Strip", p.UnitDescription)
            Assert.Equal(10.0, p.SaleUnit)
            Assert.Equal(10.0, p.PurchaseUnit)
            Assert.Equal(25.5, p.SalePrice)
            Assert.Equal(30.0, p.MRP)
            Assert.Equal(2, p.PurchaseTaxCode)
            Assert.Equal(2, p.SalesTaxCode)
            Assert.True(p.AllowFractions)          ' the product screen's default
            Assert.Equal("devuser", p.CreatedbyUser)

            Dim b As New Batch("ProductCode=" & code, con)
            Assert.Equal("PB2401", b.BatchDescription)
            Assert.Equal(New Date(2028, 12, 1), b.ExpiryDate)
            Assert.Equal(100.0, b.Stock)
            Assert.Equal(21.675, b.ItemCost, 6)     ' 85% of the sale price
            Assert.Equal(1, b.LocationId)           ' the store
            Assert.Equal(2, b.SalesTaxCode)

            Assert.Equal(code, New Barcode("Barcode='" & entered(18) & "'", con).Productcode)

            Dim month = DateTime.Today.AddDays(1 - DateTime.Today.Day)
            Dim stats As New ProductTrans("ProductCode=" & code & " AND MonthOfStatistics='" & month.ToString("yyyy-MM-dd") & "'", con)
            Assert.Equal(100.0, stats.StockInHand)
            Assert.Equal(100.0, stats.AdjustmentQuantity)
            Assert.Equal(2167.5, stats.AdjustmentValue, 6)
            Assert.Equal(108.375, stats.AdjustmentVAT, 6)   ' at the purchase tax's 5%
            Dim number = "SA01" & (seriesBefore + 1).ToString("00000")
            Assert.Equal(number, stats.LastAdjustmentNumber)

            Dim adjustment As New ProductSaleInformation("BNumber='" & number & "' AND Productcode=" & code, con)
            Assert.Equal(100.0, adjustment.Quantity)
            Assert.Equal(b.BatchCode, adjustment.Batchcode)
            Assert.Equal("S", adjustment.AdjustmentMode)
        End Using
        Assert.Equal(seriesBefore + 1, CInt(Shop.Scalar("SELECT LastBillNo FROM NumberSeries4Terminal WHERE TerminalNo = 1 AND SeriesName = 'SA'")))
    End Sub

    ' What OK refuses before it writes anything: the screen stays open with what was typed.
    <Theory>
    <InlineData(1, "", "Enter a valid Product Name")>
    <InlineData(15, "0", "Sale Price should be Greater than Zero")>
    <InlineData(17, "20", "MRP must not be less than salePrice")>
    <InlineData(9, "01/20", "Already Expired")>
    <InlineData(16, "|", "Select a Valid Sales Tax")>
    Public Sub EntryIsRefused(row As Integer, text As String, message As String)
        Dim before = CInt(Shop.Scalar("SELECT COUNT(*) FROM Products"))
        Dim f = Open()
        Dim entered = Entry()
        entered(row) = text

        Assert.Equal(New String() {message}, Save(f, entered))
        Assert.Equal(before, CInt(Shop.Scalar("SELECT COUNT(*) FROM Products")))
        Assert.False(Shop.OnUi(Function() f.IsDisposed))
        Shop.OnUi(Sub() f.Dispose())
    End Sub

    ' A bar code another product has is found inside the save: everything is rolled back.
    <Fact>
    Public Sub TakenBarcodeRollsTheProductBack()
        Dim f = Open()
        Dim entered = Entry()
        Using con = Shop.Db()
            Dim taken As New Barcode(con)
            taken.Barcode = entered(18)
            taken.Productcode = 1
            taken.Update()
        End Using
        Dim products = CInt(Shop.Scalar("SELECT COUNT(*) FROM Products"))
        Dim batches = CInt(Shop.Scalar("SELECT COUNT(*) FROM Batches"))

        Assert.Equal(New String() {"BarCode Already Exists"}, Save(f, entered))
        Assert.Equal(products, CInt(Shop.Scalar("SELECT COUNT(*) FROM Products")))
        Assert.Equal(batches, CInt(Shop.Scalar("SELECT COUNT(*) FROM Batches")))
        Shop.OnUi(Sub() f.Dispose())
    End Sub

    ' No opening stock: the batch is saved empty and no stock adjustment is written or numbered.
    <Fact>
    Public Sub ProductWithoutOpeningStockTakesNoAdjustment()
        Dim seriesBefore = CInt(Shop.Scalar("SELECT LastBillNo FROM NumberSeries4Terminal WHERE TerminalNo = 1 AND SeriesName = 'SA'"))
        Dim f = Open()
        Dim entered = Entry()
        entered(7) = ""

        Dim shown = Save(f, entered)

        Assert.StartsWith("Product Added Successfully", Assert.Single(shown))
        Dim code = CInt(shown(0).Substring(shown(0).LastIndexOf(" "c) + 1))
        Using con = Shop.Db()
            Dim b As New Batch("ProductCode=" & code, con)
            Assert.Equal(0.0, b.Stock)
            Assert.Equal("PB2401", b.BatchDescription)
            Dim month = DateTime.Today.AddDays(1 - DateTime.Today.Day)
            Dim stats As New ProductTrans("ProductCode=" & code & " AND MonthOfStatistics='" & month.ToString("yyyy-MM-dd") & "'", con)
            Assert.Equal(0.0, stats.StockInHand)
            Assert.Equal(0.0, stats.AdjustmentQuantity)
        End Using
        Assert.Equal(0, CInt(Shop.Scalar("SELECT COUNT(*) FROM ProductSaleInformation WHERE Productcode = @p0", code)))
        Assert.Equal(seriesBefore, CInt(Shop.Scalar("SELECT LastBillNo FROM NumberSeries4Terminal WHERE TerminalNo = 1 AND SeriesName = 'SA'")))
    End Sub

    ' The code the screen shows is only a preview: a product saved elsewhere in the meantime moves
    ' this one to the next free code.
    <Fact>
    Public Sub CodeIsTakenAtSaveNotAtOpen()
        Dim f = Open()
        Dim preview = CInt(Shop.OnUi(Function() Shop.Find(Of FpSpread)(f, "sprProduct").ActiveSheet.Cells(0, 1).Text))
        Using con = Shop.Db()
            Dim other As New Product(con)
            other.ProductCode = preview
            other.ProductName = "Saved at another terminal"
            other.Update()
        End Using

        Dim nextFree = CInt(Shop.Scalar("SELECT MAX(ProductCode) FROM Products")) + 1

        Dim shown = Save(f, Entry())

        Assert.Equal("Product Added Successfully And Product Code " & nextFree, Assert.Single(shown))
        Assert.Equal("Saved at another terminal", CStr(Shop.Scalar("SELECT ProductName FROM Products WHERE ProductCode = @p0", preview)))
    End Sub

End Class
