Imports Util1 = Fennoren.Util1
Imports CalcUtil = Fennoren.Win.DShopaid.Helper.CalcUtil

' Sale and purchase amounts (CalcUtil.Compute*) from the tax codes of the shop database
' (Util1.GetTaxInDataset reads them through dsp_GetDSTax / dsp_GetDSInvalidTax).
<Collection("Shop")>
Public Class CalcTests
    Implements IClassFixture(Of TaxCodes)

    Private ReadOnly T As TaxCodes

    Public Sub New(codes As TaxCodes)
        T = codes
    End Sub

    ' Tax codes of this run: local 5%, local 12% inside the price, local 10% with 10% cess, none,
    ' and one no longer in use.
    Public Class TaxCodes
        Implements IDisposable
        Public ReadOnly Local5, Inclusive12, Cess, NoTax, Retired As Integer
        Public Sub New()
            Shop.Start()
            Dim b = ShopDb.NewCode()
            Local5 = b : Inclusive12 = b + 1 : Cess = b + 2 : NoTax = b + 3 : Retired = b + 4
            Using con = ShopDb.Open()
                AddTax(con, Local5, 5, 0, False, 0, False)
                AddTax(con, Inclusive12, 12, 0, True, 0, False)
                AddTax(con, Cess, 10, 0, False, 10, False)
                AddTax(con, NoTax, 0, 0, False, 0, False)
                AddTax(con, Retired, 5, 0, False, 0, True)
                Util1.GetTaxInDataset(con)
            End Using
        End Sub
        Private Shared Sub AddTax(con As IDbConnection, code As Integer, local As Double, central As Double, inclusive As Boolean, cess As Double, retired As Boolean)
            ShopDb.Run(con, "INSERT INTO Tax (Taxcode, Description, Centralsalestax, Localsalestax, Surcharge, Taxonmrp, InActive, Mrpinclusive, Taxmode, TaxApplicable, CESS, EffectiveTaxPercentage) " &
                       "VALUES (@p0, @p1, @p2, @p3, 0, 0, @p4, @p5, 0, 1, @p6, 0)", code, "Tax " & code, central, local, retired, inclusive, cess)
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Using con = ShopDb.Open()
                ShopDb.Run(con, "DELETE FROM Tax WHERE Taxcode BETWEEN @p0 AND @p1", Local5, Retired)
            End Using
        End Sub
    End Class

    ' A sale line with a line discount: VAT on the discounted amount, or on the full price when
    ' tax comes before the discount.
    <Fact>
    Public Sub NetSalesTaxesTheDiscountedLine()
        Dim after = CalcUtil.ComputeNetSales(3, 120, 100, 1, 1, T.Local5, T.Local5, True, 0, 30)
        Assert.Equal(270.0, after.GrossAmount, 6)
        Assert.Equal(13.5, after.VATAmount, 6)
        Assert.False(after.TaxInclusive)
        Dim before = CalcUtil.ComputeNetSales(3, 120, 100, 1, 1, T.Local5, T.Local5, False, 0, 30)
        Assert.Equal(270.0, before.GrossAmount, 6)
        Assert.Equal(15.0, before.VATAmount, 6)
    End Sub

    ' A price that holds its tax has the tax taken out of it; cess is a share of the VAT and adds
    ' to it; an untaxed code gives no VAT.
    <Fact>
    Public Sub NetSalesBacksOutIncludedTaxAndAddsCess()
        Dim inc = CalcUtil.ComputeNetSales(2, 112, 112, 1, 1, T.Inclusive12, T.Inclusive12, True)
        Assert.True(inc.TaxInclusive)
        Assert.Equal(200.0, inc.GrossAmount, 6)
        Assert.Equal(24.0, inc.VATAmount, 6)
        Dim cess = CalcUtil.ComputeNetSales(1, 100, 100, 1, 1, T.Cess, T.Cess, True)
        Assert.Equal(1.0, cess.CESSAmt, 6)
        Assert.Equal(11.0, cess.VATAmount, 6)
        Dim none = CalcUtil.ComputeNetSales(4, 10, 10, 2, 1, T.NoTax, T.NoTax, True)
        Assert.Equal(20.0, none.GrossAmount, 6)
        Assert.Equal(0.0, none.VATAmount, 6)
    End Sub

    ' Free units taxed with the local tax (FreeVAT4LocalTax) report their VAT apart.
    <Fact>
    Public Sub NetSalesReportsTheVATOfTaxedFreeUnits()
        Dim n = CalcUtil.ComputeNetSales(3, 120, 100, 1, 1, T.Local5, T.Local5, True, 0, 0, 2, True, 0, 0, 0, False, 0, True)
        Assert.Equal(25.0, n.VATAmount, 6)
        Assert.Equal(10.0, n.FreeVATAmout, 6)
    End Sub

    ' Unknown and retired tax codes are refused by name; an empty line needs no tax at all.
    <Fact>
    Public Sub NetSalesRefusesUnknownAndRetiredTaxCodes()
        Assert.Equal("Sales Tax not Found", Assert.ThrowsAny(Of Exception)(Sub() CalcUtil.ComputeNetSales(1, 10, 10, 1, 1, T.Local5, T.Retired + 100, True)).Message)
        Assert.Equal("Invalid Sales Tax", Assert.ThrowsAny(Of Exception)(Sub() CalcUtil.ComputeNetSales(1, 10, 10, 1, 1, T.Local5, T.Retired, True)).Message)
        Assert.Equal("Invalid Purchase Tax", Assert.ThrowsAny(Of Exception)(Sub() CalcUtil.ComputeNetSales(1, 10, 10, 1, 1, T.Retired, T.Local5, True)).Message)
        Assert.Equal(0.0, CalcUtil.ComputeNetSales(0, 10, 10, 1, 1, -1, -1, True).GrossAmount)
    End Sub

    ' A purchase line: product discount, then the overall discount on what is left, then tax.
    <Fact>
    Public Sub NetPurchaseTakesBothDiscountsBeforeTax()
        Dim n = CalcUtil.ComputeNetPurchase(5, 150, 120, 100, 0, 1, 1, T.Local5, T.Local5, 0, 10, 5, True, False, True)
        Assert.Equal(500.0 - 50 - 22.5, n.GrossAmount, 6)
        Assert.Equal((500.0 - 50 - 22.5) * 0.05, n.VATAmount, 6)
    End Sub

    ' Item cost: discounts lessen it, free units spread it, a held stock averages it.
    <Fact>
    Public Sub ItemCostFollowsDiscountsFreeUnitsAndHeldStock()
        Assert.Equal(85.5, CDbl(CalcUtil.ComputeItemCost(10, 100, 10, 0, 5, 0, True, True, False)), 6)
        Assert.Equal(90.0, CDbl(CalcUtil.ComputeItemCost(10, 100, 10, 0, 5, 0, True, False, False)), 6)
        Assert.Equal(1000.0 / 12, CDbl(CalcUtil.ComputeItemCost(10, 100, 0, 2, 0, 0, False, False, True)), 6)
        Assert.Equal(110.0, CDbl(CalcUtil.ComputeItemCost(1, 100, 0, 0, 0, 10, False, False, False)), 6)
        Assert.Equal((500.0 + 300) / 15, CDbl(CalcUtil.ComputeItemCost(5, 60, 0, 0, 0, 0, False, False, False, , , , , True, 500, 10)), 6)
    End Sub

    ' Margins against cost or sale value, and the retail margin against MRP or the sale price.
    <Fact>
    Public Sub MarginIsMeasuredAgainstCostOrSale()
        Dim onCost = CalcUtil.ComputeMargin(10, 120, 100, 0, 0, 0, 0, False, True, True, 0, 0, False)
        Assert.Equal(200.0, CDbl(onCost.MarginValue), 6)
        Assert.Equal(20.0, CDbl(onCost.MarginPercentage), 6)
        Dim onSale = CalcUtil.ComputeMargin(10, 125, 100, 0, 0, 0, 0, False, True, True, 1, 0, False)
        Assert.Equal(20.0, CDbl(onSale.MarginPercentage), 6)
        Assert.Equal(20.0, CDbl(CalcUtil.ComputeRetailMargin(80, 100)), 6)
        Assert.Equal(25.0, CDbl(CalcUtil.ComputeRetailMargin(80, 100, 1)), 6)
    End Sub
End Class
