' Works out the money figures for one sale line: gross amount, VAT, central sales tax, cess,
' excise, VAT on free quantity and tax on MRP. ComputeNetSales reads the sales and purchase tax
' definitions from the shared tax dataset in Util1, which must be loaded before any call. It
' adjusts the sale price for excise and discounts, then picks exactly one tax branch, fills the
' NetAmount result and exits. Globe.NoTaxCode and Util.ReworkSalesTax decide when the purchase tax
' stands in for an untaxed sale. GettingStockandStockValue4SingleBatch sums the stock and stock
' value of the positive-stock batches of one product, optionally inside the caller's transaction.
Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.Shopaid4Sql
Imports System.Data.SqlTypes
Imports Fennoren.Win.ShopaidExceptions
Imports Fennoren.win.DShopaid.PrintSettings


Partial Public Class CalcUtil
    ''' <summary>
    ''' Prices are per SaleUnit and quantities are in the same units as Quantity. The result is
    ''' built by assigning fields on the function-name variable and then calling Exit Function, so
    ''' each branch below sets only the fields it needs. Fields a branch skips keep their default.
    ''' The tax branch is picked from the rates on the sales tax row (CTT), or from the purchase tax
    ''' row (PTT) when the sales row carries no rates.
    ''' </summary>
    Public Shared Function ComputeNetSales(ByVal Quantity As Double, ByVal MRP As Double, _
ByVal SalePrice As Double, ByVal SaleUnit As Double, ByVal PurchaseUnit As Double, _
ByVal PurchaseTaxCode As Integer, ByVal SalesTaxCode As Integer, _
ByVal TaxAfterDiscount As Boolean, Optional ByVal FreeBatchCode As Double = 0, _
Optional ByVal ProductDiscountValue As Double = 0, Optional ByVal FreeQuantity As Double = 0, _
Optional ByVal Tax4FreeQuantity As Boolean = False, Optional ByVal OverallDiscountValue As Double = 0, _
Optional ByVal CSTType As Integer = 0, Optional ByVal NavigatorExciseDuty As Double = 0, _
Optional ByVal ExciseDutyInclusive As Boolean = False, Optional ByVal ExciseDuty As Double = 0, _
Optional ByVal FreeVAT4LocalTax As Boolean = False) As NetAmount
        Try
            ' PSP keeps the original sale price and PSU the original sale unit, because SalePrice
            ' and SaleUnit are rewritten by the excise and discount steps. Unassigned Doubles
            ' start at 0, and ADL1, ExciseV, DiscountV and CSTV are relied on being 0 when their
            ' step is skipped, since they are still added or reported later.
            Dim PSP, PSU, TNS, CSTV, SubTotal, VATV, TMRP, TPURP, FVAT, _
               ADL1, CESSV, ExciseV, DiscountV, NSP As Double

            Dim PTT, CTT As TaxStruct
            Dim RS() As DataRow
            PSP = SalePrice
            PSU = SaleUnit
            ' PSU is forced to 1 so that the later MRP / PSU divisions never divide by zero.
            If PSU = 0 Then
                PSU = 1
            End If
            TPURP = SalePrice
            ' A line with neither sold nor free quantity returns zero amounts at once, before any
            ' tax lookup, so missing tax data raises no error in this case.
            If Quantity = 0 And FreeQuantity = 0 Then
                Dim Null As New NetAmount
                Null.GrossAmount = 0.0
                Null.VATAmount = 0.0
                Return Null
            End If
            ' A taxed purchase code on an untaxed sale is dropped to no-tax unless ReworkSalesTax
            ' is set. With the flag set, the purchase tax is kept and is used further down to back
            ' tax out of the sale price.
            If SalesTaxCode = Globe.NoTaxCode And PurchaseTaxCode <> Globe.NoTaxCode Then
                If Not Util.ReworkSalesTax Then
                    PurchaseTaxCode = Globe.NoTaxCode
                End If
            End If
            ' Both checks throw the same message, so a missing dataset and an empty dataset look
            ' the same to the caller.
            If Util1.DSTax Is Nothing Then
                Throw New Exception("Tax Data not Found")
            End If
            If Util1.DSTax.Tables.Count <= 0 Then
                Throw New Exception("Tax Data not Found")
            End If
            ' The filter is built by concatenating the integer code. When the code is missing from
            ' the valid table, the invalid-tax table is checked only to choose the message: a hit
            ' gives "Invalid Sales Tax", and anything else gives "Sales Tax not Found".
            RS = Util1.DSTax.Tables(0).Select("TaxCode=" & SalesTaxCode)
            If RS.Length = 0 Then
                If Not Util1.DSInvalidTax Is Nothing Then
                    If Util1.DSInvalidTax.Tables.Count > 0 Then
                        RS = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & SalesTaxCode)
                        If RS.Length <> 0 Then
                            Throw New Exception("Invalid Sales Tax")
                        End If
                    End If
                End If
                Throw New Exception("Sales Tax not Found")
            End If

            ' CTT receives copies of the first matching row's values, so the CST adjustments
            ' further down change only this local copy and never the tax table.
            With CTT
                .Taxcode = RS(0)("Taxcode")
                .Description = RS(0)("Description")
                .Centralsalestax = RS(0)("Centralsalestax")
                .Localsalestax = RS(0)("Localsalestax")
                .Surcharge = RS(0)("Surcharge")
                .Taxonmrp = RS(0)("Taxonmrp")
                .Mrpinclusive = RS(0)("Mrpinclusive")
                .Taxmode = RS(0)("Taxmode")
                .TaxApplicable = RS(0)("TaxApplicable")
                .CESS = RS(0)("CESS")
                .Inactive = RS(0)("Inactive")
                .EffectiveTaxPercentage = RS(0)("EffectiveTaxPercentage")

                ' For an MRP-inclusive sales tax with a tax-on-MRP rate, a non-zero effective
                ' percentage replaces that rate. For example, Taxonmrp 5 with
                ' EffectiveTaxPercentage 4.5 makes every later MRP calculation use 4.5. The
                ' purchase tax gets no such override.
                If .EffectiveTaxPercentage <> 0 And .Mrpinclusive And .Taxonmrp <> 0 Then
                    .Taxonmrp = .EffectiveTaxPercentage
                End If

            End With
            ' The purchase tax is looked up the same way, with the same invalid-table check used
            ' only to choose between the two error messages.
            RS = Util1.DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
            If RS.Length = 0 Then
                If Not Util1.DSInvalidTax Is Nothing Then
                    If Util1.DSInvalidTax.Tables.Count > 0 Then
                        RS = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                        If RS.Length <> 0 Then
                            Throw New Exception("Invalid Purchase Tax")
                        End If
                    End If
                End If
                Throw New Exception("Purchase Tax not Found")
            End If
            With PTT
                .Taxcode = RS(0)("Taxcode")
                .Description = RS(0)("Description")
                .Centralsalestax = RS(0)("Centralsalestax")
                .Localsalestax = RS(0)("Localsalestax")
                .Surcharge = RS(0)("Surcharge")
                .Taxonmrp = RS(0)("Taxonmrp")
                .Mrpinclusive = RS(0)("Mrpinclusive")
                .Taxmode = RS(0)("Taxmode")
                .TaxApplicable = RS(0)("TaxApplicable")
                .CESS = RS(0)("CESS")
                .Inactive = RS(0)("Inactive")
                .EffectiveTaxPercentage = RS(0)("EffectiveTaxPercentage")
            End With


            ' The excise and discount adjustments run only for a non-zero sold quantity, because
            ' the product discount is divided by Quantity. For a free-only line SalePrice stays as
            ' passed.
            If Quantity <> 0 Then
                'Tax Inclusive excise duty need normalityzation to compute
                'the tax on the sale price
                If Not ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                    ' Excise that is not already inside the price is taken out before tax is
                    ' worked out, and its total is kept apart. Example: SalePrice 110, ExciseDuty
                    ' 10, SaleUnit 1, Quantity 3 gives SalePrice 100 and ExciseV 30.
                    SalePrice -= ExciseDuty
                    ExciseV = ExciseDuty / SaleUnit * Quantity
                Else
                    ' When the excise is inclusive or zero, the price goes back to the original
                    ' PSP.
                    SalePrice = PSP
                End If
                ' This branch is taken when a discount is present and an active MRP-based rate
                ' applies: either the sales tax is MRP-inclusive, or the purchase tax is MRP-based
                ' while the sales tax has no local or MRP rate. It also sets up MRP-derived TPURP,
                ' VATV and CSTV. The discount steps inside it are the same as in the Else part.
                If _
                    ((CTT.Taxonmrp <> 0 And CTT.Mrpinclusive And Not CTT.Inactive) _
                    Or (PTT.Taxonmrp <> 0 And Not PTT.Inactive _
                    And CTT.Localsalestax = 0 And CTT.Taxonmrp = 0 And Not CTT.Inactive)) _
                    And (ProductDiscountValue <> 0 Or OverallDiscountValue <> 0) Then

                    If CTT.Taxonmrp > 0 Then
                        ' The MRP is taken as tax-inclusive and the tax is backed out. Example:
                        ' MRP 105 at 5% gives TPURP 100, VATV 5, and CSTV at the central rate on
                        ' 100.
                        TPURP = MRP / (1 + CTT.Taxonmrp / 100)
                        VATV = TPURP * CTT.Taxonmrp / 100
                        CSTV = TPURP * CTT.Centralsalestax / 100
                    Else
                        TPURP = MRP / (1 + PTT.Taxonmrp / 100)
                        VATV = TPURP * PTT.Taxonmrp / 100
                        CSTV = TPURP * PTT.Centralsalestax / 100
                    End If

                    If ProductDiscountValue <> 0 Then
                        ' The product discount is a total for the line, so it is spread per unit
                        ' and the price is turned into a per-piece price, which is why SaleUnit
                        ' becomes 1. Example: SalePrice 120 per 12, Quantity 24, discount 48 gives
                        ' 10 - 2 = 8.
                        SalePrice = SalePrice / SaleUnit - (ProductDiscountValue / Quantity)
                        SaleUnit = 1
                    End If
                    If OverallDiscountValue <> 0 Then
                        If NavigatorExciseDuty <> 0 Then
                            ' A NavigatorExciseDuty percentage of the unit price is left out of
                            ' the overall-discount base. ADL1 stays 0 otherwise.
                            ADL1 = SalePrice / SaleUnit * NavigatorExciseDuty / 100
                        End If
                        ' The overall discount applies after the product discount, on the price
                        ' net of ADL1. Example: price 100, SaleUnit 1, NavigatorExciseDuty 10,
                        ' overall 5% gives ADL1 10, DiscountV 4.5 and price 95.5. DiscountV is
                        ' then scaled to the line total.
                        DiscountV = (SalePrice - ADL1) / SaleUnit * OverallDiscountValue / 100
                        SalePrice = (SalePrice / SaleUnit) - DiscountV
                        DiscountV *= Quantity
                        SaleUnit = 1
                    End If
                Else
                    ' This is the same product-discount step as above, for lines that do not take
                    ' the MRP branch or carry no discount.
                    If ProductDiscountValue <> 0 Then
                        SalePrice = SalePrice / SaleUnit - (ProductDiscountValue / Quantity)
                        SaleUnit = 1
                    End If
                    If OverallDiscountValue <> 0 Then
                        ' This is the same ADL1 exclusion and overall-discount step as in the MRP
                        ' branch.
                        If NavigatorExciseDuty <> 0 Then
                            ADL1 = SalePrice / SaleUnit * NavigatorExciseDuty / 100
                        End If
                        DiscountV = (SalePrice - ADL1) / SaleUnit * OverallDiscountValue / 100
                        SalePrice = (SalePrice / SaleUnit) - DiscountV
                        DiscountV *= Quantity
                        SaleUnit = 1
                    End If
                End If
            End If

            'For an interstate customer the sales invoice passes the selected CST option in CSTType.
            'If CST @ 2% is selected in the sales invoice form then CSTType = 2
            'and the Surcharge is charged as the local tax.
            'If CSTType = 3 the tax on MRP is charged as the local tax.
            'When no local tax remains, the VAT field prints as 0.

            If CSTType <> 0 And CTT.Taxcode <> Globe.NoTaxCode Then
                ' CSTType only moves a rate into Localsalestax. The rate it moves is read before
                ' the reset below.
                If CSTType = 2 Then
                    CTT.Localsalestax = CTT.Surcharge
                ElseIf CSTType = 3 Then
                    CTT.Localsalestax = CTT.Taxonmrp
                End If
                ' Clearing the surcharge and MRP rates sends the line into the local or central
                ' rate branches further down.
                CTT.Surcharge = 0.0
                CTT.Taxonmrp = 0.0
                ' With no local tax left after the CST option, the line is billed untaxed at the
                ' discounted price plus excise. Example: price 50, Quantity 4, SaleUnit 2 gives
                ' SubTotal 100.
                If CTT.Localsalestax = 0 Then
                    SubTotal = SalePrice * Quantity / SaleUnit
                    If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                        ExciseV = ExciseDuty * Quantity / SaleUnit
                    End If
                    SubTotal += ExciseV
                    ComputeNetSales.GrossAmount = SubTotal
                    ComputeNetSales.VATAmount = 0.0
                    ComputeNetSales.CESSAmt = 0.0
                    ComputeNetSales.ExciseDutyValue = ExciseV
                    ComputeNetSales.OverallDiscountValue = DiscountV
                    ComputeNetSales.TaxInclusive = False
                    Exit Function
                End If
            End If

            ' This branch is for a sales tax that is active and carries no rates. The purchase tax
            ' decides whether the sale price has tax inside it that must be backed out. An
            ' inactive sales tax skips this branch and goes to the Else part even when all its
            ' rates are zero.
            If CTT.Surcharge = 0 And CTT.Centralsalestax = 0 And CTT.Localsalestax = 0 _
                And CTT.Taxonmrp = 0 And Not CTT.Inactive Then
                ' VAT on free quantity is switched off here unless FreeVAT4LocalTax asks for it.
                If Not FreeVAT4LocalTax Then
                    Tax4FreeQuantity = False
                End If
                ' A purchase tax whose only non-zero rate is a surcharge passes this test but
                ' matches neither inner branch. It falls through to the empty NetAmount returned
                ' at the end.
                If (PTT.Surcharge <> 0 Or PTT.Centralsalestax <> 0 Or PTT.Localsalestax <> 0 _
                        Or PTT.Taxonmrp <> 0) And Not PTT.Inactive Then
                    If PTT.Localsalestax <> 0 Or PTT.Centralsalestax <> 0 Then
                        ' The original price PSP is treated as inclusive of local and then central
                        ' tax. Example: PSP 112 at 12% local and no central rate gives TPURP 100.
                        TPURP = PSP / (1 + PTT.Localsalestax / 100)
                        If PTT.Centralsalestax > 0 Then
                            TPURP /= 1 + PTT.Centralsalestax / 100
                        End If
                    End If
                    ' The "Fixed" format gives a two-decimal string, which is converted on
                    ' assignment to ReworkedSalePrice.
                    ComputeNetSales.ReworkedSalePrice = Format(TPURP, "Fixed")
                    If PTT.Localsalestax <> 0 Or PTT.Centralsalestax <> 0 Then
                        ' The net price is backed out of the discounted SalePrice, not PSP, so the
                        ' gross and tax reflect the discounts.
                        NSP = SalePrice / (1 + PTT.Localsalestax / 100)
                        ComputeNetSales.TaxInclusive = True
                        If PTT.Centralsalestax > 0 Then
                            NSP /= 1 + PTT.Centralsalestax / 100
                        End If

                        ' With a zero sold quantity, SubTotal stays 0, so CST and VAT come only
                        ' from the free-quantity step.
                        If Quantity <> 0 Then
                            SubTotal = NSP * Quantity / SaleUnit
                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            SubTotal += ExciseV
                            ComputeNetSales.GrossAmount = SubTotal
                        End If
                        ' CST is charged on the net subtotal, and VAT is then charged on subtotal
                        ' plus CST. Example: SubTotal 100 at 2% central gives CSTV 2, and 12%
                        ' local then gives VATV 12.24.
                        If PTT.Centralsalestax > 0 Then
                            CSTV = SubTotal * PTT.Centralsalestax / 100
                            ComputeNetSales.CSTAmount = CSTV
                        End If
                        ' VAT on free units is reported in FreeVATAmout and is also inside VATV,
                        ' because SubTotal is recomputed over paid plus free units. Excise stays
                        ' on paid units only.
                        If Tax4FreeQuantity AndAlso FreeQuantity <> 0 Then
                            SubTotal = NSP * (Quantity + FreeQuantity) / SaleUnit
                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            SubTotal += ExciseV
                            'Apply Free Vat Separately
                            ComputeNetSales.FreeVATAmout = NSP * FreeQuantity / SaleUnit * _
                                PTT.Localsalestax / 100
                            VATV = (SubTotal + CSTV) * PTT.Localsalestax / 100
                        Else
                            VATV = (SubTotal + CSTV) * PTT.Localsalestax / 100
                        End If
                        ' Cess is a percentage of the VAT and is added into VATAmount while also
                        ' being reported on its own. Example: VATV 12 with 1% cess gives CESSV
                        ' 0.12 and VATAmount 12.12.
                        If PTT.CESS > 0 Then
                            CESSV = VATV * PTT.CESS / 100
                            VATV += CESSV
                        End If
                        ComputeNetSales.VATAmount = VATV
                        ComputeNetSales.CESSAmt = CESSV
                        ComputeNetSales.ExciseDutyValue = ExciseV
                        ComputeNetSales.OverallDiscountValue = DiscountV
                        Exit Function
                    ElseIf PTT.Taxonmrp <> 0 Then
                        If PTT.Taxonmrp <> 0 Then
                            TPURP = MRP / (1 + PTT.Localsalestax / 100)
                            If PTT.Centralsalestax > 0 Then
                                TPURP /= 1 + PTT.Centralsalestax / 100
                            End If
                        End If
                        ComputeNetSales.ReworkedSalePrice = Format(TPURP, "Fixed")
                        ' The discounted SalePrice is used as it stands only when both discounts
                        ' are non-zero. Otherwise the MRP tax is backed out of it.
                        If OverallDiscountValue <> 0 And ProductDiscountValue <> 0 Then
                            NSP = SalePrice
                        Else
                            NSP = SalePrice / (1 + PTT.Taxonmrp / 100)
                        End If
                        If ProductDiscountValue <> 0 Or OverallDiscountValue <> 0 Then
                            ' After a discount the price is per piece, so the MRP is divided by
                            ' the original sale unit to match. Example: MRP 210, PSU 2 at 5% gives
                            ' TPURP 100.
                            TPURP = (MRP / PSU) / (1 + PTT.Taxonmrp / 100)
                        Else
                            TPURP = MRP / (1 + PTT.Taxonmrp / 100)
                        End If
                        If PTT.Centralsalestax > 0 Then
                            TPURP /= 1 + PTT.Centralsalestax / 100
                        End If

                        ComputeNetSales.ReworkedSalePrice = NSP
                        ComputeNetSales.TaxInclusive = True
                        ' SubTotal is first the tax-inclusive sale value. Only an undiscounted
                        ' sale at exactly MRP swaps it for the net value and reports that as gross
                        ' straight away.
                        If Quantity <> 0 Then
                            SubTotal = SalePrice * Quantity / SaleUnit
                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            SubTotal += ExciseV
                            If ProductDiscountValue = 0 And OverallDiscountValue = 0 And MRP = PSP Then
                                SubTotal = NSP * Quantity / SaleUnit
                                If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                    ExciseV = ExciseDuty * Quantity / SaleUnit
                                End If
                                SubTotal += ExciseV
                                ComputeNetSales.GrossAmount = SubTotal
                            End If
                        End If
                        If PTT.Centralsalestax > 0 Then
                            ' CST here uses the MRP-derived TPURP base rather than the sale value.
                            CSTV = TPURP * Quantity / SaleUnit * PTT.Centralsalestax / 100
                            ComputeNetSales.CSTAmount = CSTV
                        End If
                        ' With free quantity, VAT and tax on MRP cover paid plus free units, and
                        ' the free share is also reported in FreeVATAmout.
                        If Tax4FreeQuantity AndAlso FreeQuantity <> 0 Then
                            SubTotal = (SalePrice * (Quantity + FreeQuantity) / SaleUnit)
                            FVAT = TPURP * FreeQuantity / SaleUnit * PTT.Taxonmrp / 100
                            ComputeNetSales.FreeVATAmout = FVAT
                            VATV = ((TPURP * (Quantity + FreeQuantity) / SaleUnit) + CSTV) * PTT.Taxonmrp / 100
                            TMRP = (NSP * (Quantity + FreeQuantity) / SaleUnit) * PTT.Taxonmrp / 100
                            ComputeNetSales.TaxonMRPAmount = TMRP
                        Else
                            ' VATV includes CST in its base, while TaxonMRPAmount is the bare MRP
                            ' tax without CST.
                            VATV = ((TPURP * Quantity / SaleUnit) + CSTV) * PTT.Taxonmrp / 100

                            TMRP = (TPURP * Quantity / SaleUnit) * PTT.Taxonmrp / 100
                            ComputeNetSales.TaxonMRPAmount = TMRP
                        End If
                        If PTT.CESS > 0 Then
                            CESSV = VATV * PTT.CESS / 100
                            VATV += CESSV
                        End If
                        ComputeNetSales.VATAmount = VATV

                        ' For a sale below MRP or with any discount, the reported gross is the
                        ' tax-inclusive subtotal less VAT. Example: SalePrice 100, MRP 105 at 5%,
                        ' Quantity 1 gives VATV 5 and gross 95. An undiscounted sale at MRP keeps
                        ' the gross set earlier.
                        If PSP <> MRP And OverallDiscountValue = 0 And ProductDiscountValue = 0 Then
                            'Hack to print subtotal independent of VAT if
                            'a discount is given and Inclusive of VAT
                            ComputeNetSales.GrossAmount = SubTotal - VATV
                        ElseIf ProductDiscountValue <> 0 Or OverallDiscountValue <> 0 Then
                            ComputeNetSales.GrossAmount = SubTotal - VATV
                        End If
                        ComputeNetSales.CESSAmt = CESSV
                        ComputeNetSales.ExciseDutyValue = ExciseV
                        ComputeNetSales.OverallDiscountValue = DiscountV
                        ComputeNetSales.TaxInclusive = True
                        Exit Function
                    End If
                Else
                    ' Neither the sales nor the purchase tax carries an active rate, so the line
                    ' is billed with no VAT.
                    SubTotal = SalePrice * Quantity / SaleUnit
                    If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                        ExciseV = ExciseDuty * Quantity / SaleUnit
                    End If
                    SubTotal += ExciseV
                    ComputeNetSales.GrossAmount = SubTotal
                    ComputeNetSales.VATAmount = 0.0
                    ComputeNetSales.CESSAmt = 0.0
                    ComputeNetSales.ExciseDutyValue = ExciseV
                    ComputeNetSales.OverallDiscountValue = DiscountV
                    ComputeNetSales.TaxInclusive = False
                    Exit Function
                End If
            Else
                ' The sales tax has rates, or is inactive. This first case is a local or central
                ' rate marked MRP-inclusive with no MRP rate, so the price already holds the tax.
                ' Example: SalePrice 112 at 12% local, Quantity 2 gives NSP 100, SubTotal 200 and
                ' VATV 24.
                If _
                    (CTT.Localsalestax <> 0 Or CTT.Centralsalestax <> 0) _
                    And CTT.Mrpinclusive And CTT.Taxonmrp = 0 Then
                    NSP = SalePrice / (1 + CTT.Localsalestax / 100)
                    ComputeNetSales.TaxInclusive = True
                    If CTT.Centralsalestax > 0 Then
                        NSP /= 1 + CTT.Centralsalestax / 100
                    End If

                    If Quantity <> 0 Then
                        SubTotal = NSP * Quantity / SaleUnit
                        If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                            ExciseV = ExciseDuty * Quantity / SaleUnit
                        End If
                        SubTotal += ExciseV
                        ComputeNetSales.GrossAmount = SubTotal
                    End If
                    If CTT.Centralsalestax > 0 Then
                        CSTV = SubTotal * CTT.Centralsalestax / 100
                        ComputeNetSales.CSTAmount = CSTV
                    End If
                    ' As in the purchase-tax branch, free-unit VAT is both inside VATV and
                    ' reported apart.
                    If Tax4FreeQuantity AndAlso FreeQuantity <> 0 Then
                        SubTotal = NSP * (Quantity + FreeQuantity) / SaleUnit
                        If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                            ExciseV = ExciseDuty * Quantity / SaleUnit
                        End If
                        SubTotal += ExciseV
                        'Apply Free Vat Separately
                        ComputeNetSales.FreeVATAmout = NSP * FreeQuantity / SaleUnit * CTT.Localsalestax / 100
                        VATV = (SubTotal + CSTV) * CTT.Localsalestax / 100
                    Else
                        VATV = (SubTotal + CSTV) * CTT.Localsalestax / 100
                    End If
                    ' Cess is added into VATV only for a non-inclusive tax. This branch always has
                    ' Mrpinclusive true, so VATAmount leaves the cess out while CESSAmt still
                    ' carries it.
                    If CTT.CESS > 0 Then
                        CESSV = VATV * CTT.CESS / 100
                        If Not CTT.Mrpinclusive Then
                            VATV += CESSV
                        End If
                    End If
                    ComputeNetSales.VATAmount = VATV
                    ComputeNetSales.CESSAmt = CESSV
                    ComputeNetSales.ExciseDutyValue = ExciseV
                    ComputeNetSales.OverallDiscountValue = DiscountV
                    Exit Function
                ElseIf _
                    (CTT.Localsalestax <> 0 Or CTT.Centralsalestax <> 0) _
                    And CTT.Taxonmrp = 0 Then
                    ' Here local or central tax is charged on top of the price, and free-quantity
                    ' VAT is dropped unless FreeVAT4LocalTax is set.
                    If Not FreeVAT4LocalTax Then
                        Tax4FreeQuantity = False
                    End If
                    ' The gross is the discounted sale value plus excise, and excise is never
                    ' taxed separately.
                    If Quantity <> 0 Then
                        SubTotal = SalePrice * Quantity / SaleUnit
                        If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                            ExciseV = ExciseDuty * Quantity / SaleUnit

                        End If
                        SubTotal += ExciseV
                        ComputeNetSales.GrossAmount = SubTotal
                    End If
                    If CTT.Centralsalestax > 0 Then
                        ' With TaxAfterDiscount, the CST base is the discounted value. Otherwise
                        ' it is the SubTotal already built above.
                        If PSP <> 0 And TaxAfterDiscount Then
                            SubTotal = (SalePrice * Quantity / SaleUnit)
                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            SubTotal += ExciseV
                        End If
                        CSTV = SubTotal * CTT.Centralsalestax / 100

                        ComputeNetSales.CSTAmount = CSTV
                    End If
                    ' Free units are priced at the discounted SalePrice under TaxAfterDiscount,
                    ' and at the original PSP otherwise.
                    If Tax4FreeQuantity AndAlso FreeQuantity <> 0 Then
                        If PSP <> 0 And TaxAfterDiscount Then
                            SubTotal = SalePrice * (Quantity + FreeQuantity) / SaleUnit
                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            SubTotal += ExciseV
                            'Apply Free Vat Separately
                            FVAT = SalePrice * FreeQuantity / SaleUnit * _
                                CTT.Localsalestax / 100
                            ComputeNetSales.FreeVATAmout = FVAT
                            VATV = (SubTotal + CSTV) * CTT.Localsalestax / 100
                        Else
                            SubTotal = PSP * (Quantity + FreeQuantity) / SaleUnit

                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            SubTotal += ExciseV
                            'Apply Free Vat Separately
                            FVAT = PSP * FreeQuantity / SaleUnit * _
                                CTT.Localsalestax / 100
                            ComputeNetSales.FreeVATAmout = FVAT
                            VATV = (SubTotal + CSTV) * CTT.Localsalestax / 100
                        End If
                    Else
                        ' Without TaxAfterDiscount the VAT base is rebuilt from the undiscounted
                        ' PSP, so discounts do not lower the tax. Example: PSP 100 discounted to
                        ' 90, Quantity 1 at 5% gives VAT 5 here, and 4.5 with TaxAfterDiscount.
                        If PSP <> 0 And Not TaxAfterDiscount Then
                            If Tax4FreeQuantity AndAlso FreeQuantity <> 0 Then
                                SubTotal = PSP * (Quantity + FreeQuantity) / SaleUnit
                            Else
                                SubTotal = PSP * Quantity / SaleUnit
                            End If
                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            SubTotal += ExciseV
                            VATV = (SubTotal + CSTV) * CTT.Localsalestax / 100
                        Else
                            VATV = (SubTotal + CSTV) * CTT.Localsalestax / 100
                        End If
                    End If
                    If CTT.CESS > 0 Then
                        CESSV = VATV * CTT.CESS / 100
                        If Not CTT.Mrpinclusive Then
                            VATV += CESSV
                        End If
                    End If
                    ComputeNetSales.VATAmount = VATV
                    ComputeNetSales.CESSAmt = CESSV
                    ComputeNetSales.ExciseDutyValue = ExciseV
                    ComputeNetSales.OverallDiscountValue = DiscountV
                    ComputeNetSales.TaxInclusive = False
                    ' When Quantity is zero this branch never assigns GrossAmount, so a free-only
                    ' line carries no VAT unless TaxAfterDiscount is set.
                    If Not TaxAfterDiscount AndAlso ComputeNetSales.GrossAmount = 0 Then
                        ComputeNetSales.VATAmount = 0.0
                    End If
                    Exit Function
                ElseIf (CTT.Taxonmrp <> 0 Or CTT.Centralsalestax <> 0) And CTT.Localsalestax = 0 Then
                    ' An MRP-inclusive tax-on-MRP rate with no local rate follows the same steps
                    ' as the purchase MRP branch. The difference is that any single discount keeps
                    ' the discounted price as NSP.
                    If CTT.Taxonmrp <> 0 And CTT.Mrpinclusive Then
                        If CTT.Taxonmrp <> 0 Then
                            TPURP = MRP / (1 + CTT.Localsalestax / 100)
                            If CTT.Centralsalestax > 0 Then
                                TPURP /= 1 + CTT.Centralsalestax / 100
                            End If
                        End If
                        ComputeNetSales.ReworkedSalePrice = Format(TPURP, "Fixed")
                        If OverallDiscountValue <> 0 Or ProductDiscountValue <> 0 Then
                            NSP = SalePrice
                        Else
                            NSP = SalePrice / (1 + CTT.Taxonmrp / 100)
                        End If
                        If ProductDiscountValue <> 0 Or OverallDiscountValue <> 0 Then
                            TPURP = (MRP / PSU) / (1 + CTT.Taxonmrp / 100)
                        Else
                            TPURP = MRP / (1 + CTT.Taxonmrp / 100)
                        End If
                        If CTT.Centralsalestax > 0 Then
                            TPURP /= 1 + CTT.Centralsalestax / 100
                        End If

                        ComputeNetSales.ReworkedSalePrice = NSP
                        If Quantity <> 0 Then
                            SubTotal = SalePrice * Quantity / SaleUnit
                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            SubTotal += ExciseV
                            If ProductDiscountValue = 0 And OverallDiscountValue = 0 And MRP = PSP Then
                                SubTotal = NSP * Quantity / SaleUnit
                                If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                    ExciseV = ExciseDuty * Quantity / SaleUnit
                                End If
                                SubTotal += ExciseV
                                ComputeNetSales.GrossAmount = SubTotal
                            End If
                        End If
                        If CTT.Centralsalestax > 0 Then
                            CSTV = TPURP * Quantity / SaleUnit * CTT.Centralsalestax / 100
                            ComputeNetSales.CSTAmount = CSTV
                        End If
                        If Tax4FreeQuantity AndAlso FreeQuantity <> 0 Then
                            ' Unlike the purchase MRP branch, SubTotal here stays on paid units
                            ' only, while VAT and tax on MRP still cover the free units.
                            SubTotal = SalePrice * Quantity / SaleUnit
                            ComputeNetSales.FreeVATAmout = TPURP * FreeQuantity / SaleUnit * CTT.Taxonmrp / 100
                            VATV = ((TPURP * (Quantity + FreeQuantity) / SaleUnit) + CSTV) * CTT.Taxonmrp / 100
                            TMRP = (TPURP * (Quantity + FreeQuantity) / SaleUnit) * CTT.Taxonmrp / 100
                            ComputeNetSales.TaxonMRPAmount = TMRP
                        Else
                            VATV = ((TPURP * Quantity / SaleUnit) + CSTV) * CTT.Taxonmrp / 100
                            TMRP = (TPURP * Quantity / SaleUnit) * CTT.Taxonmrp / 100
                            ComputeNetSales.TaxonMRPAmount = TMRP
                        End If
                        If CTT.CESS > 0 Then
                            CESSV = VATV * CTT.CESS / 100
                            If Not CTT.Mrpinclusive Then
                                VATV += CESSV
                            End If
                        End If
                        ComputeNetSales.VATAmount = VATV
                        ' When free-quantity VAT is on, the free share is taken back out of VATV
                        ' before it is deducted, so the gross reflects only the tax on paid units.
                        If Tax4FreeQuantity AndAlso CTT.Taxonmrp <> 0 AndAlso CTT.Mrpinclusive Then
                            If Quantity <> 0 Then
                                If PSP <> MRP And ProductDiscountValue = 0 And OverallDiscountValue = 0 Then
                                    'Hack to print subtotal independent of VAT if
                                    'a discount is given and Inclusive of VAT
                                    ComputeNetSales.GrossAmount = SubTotal - _
                                        (VATV - ComputeNetSales.FreeVATAmout)
                                ElseIf ProductDiscountValue <> 0 Or OverallDiscountValue <> 0 Then
                                    ComputeNetSales.GrossAmount = SubTotal - _
                                        (VATV - ComputeNetSales.FreeVATAmout)
                                End If
                            End If
                        Else
                            If PSP <> MRP And ProductDiscountValue = 0 And OverallDiscountValue = 0 Then
                                'Hack to print subtotal independent of VAT if
                                'a discount is given and Inclusive of VAT
                                ComputeNetSales.GrossAmount = SubTotal - VATV
                            ElseIf ProductDiscountValue <> 0 Or OverallDiscountValue <> 0 Then
                                ComputeNetSales.GrossAmount = SubTotal - VATV
                            End If
                        End If
                        ComputeNetSales.CESSAmt = CESSV
                        ComputeNetSales.ExciseDutyValue = ExciseV
                        ComputeNetSales.OverallDiscountValue = DiscountV
                        ' A free-only line under no TaxAfterDiscount has its VAT cleared, as in
                        ' the local-tax branch.
                        If Not TaxAfterDiscount AndAlso ComputeNetSales.GrossAmount = 0 Then
                            ComputeNetSales.VATAmount = 0.0
                        End If
                        Exit Function
                    Else
                        ' For tax on MRP that is not included in the price, or a central-only
                        ' rate, VAT is charged on the MRP value while the gross is the sale value.
                        ' A zero sale price zeroes the MRP base, so free or zero-priced goods
                        ' carry no MRP VAT. Example: MRP 120, PSU 12, Quantity 24 at 5% gives
                        ' TPURP 10, SubTotal 240 and VATV 12.
                        If Quantity <> 0 Then
                            TNS = SalePrice * Quantity / SaleUnit
                            TPURP = MRP / PSU
                            If SalePrice = 0 Then
                                TPURP = 0
                            End If
                            SubTotal = TPURP * Quantity
                            If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                                ExciseV = ExciseDuty * Quantity / SaleUnit
                            End If
                            TNS += ExciseV
                            ComputeNetSales.ReworkedMRP = TPURP
                            ComputeNetSales.GrossAmount = TNS
                        End If
                        ' CST is worked out on the sale value and reported on its own. It is not
                        ' added into VATV in this branch.
                        If CTT.Centralsalestax > 0 Then
                            TNS = SalePrice * Quantity / SaleUnit
                            CSTV = TNS * CTT.Centralsalestax / 100
                            ComputeNetSales.CSTAmount = CSTV
                        End If
                        ' Free units widen the MRP base to paid plus free units. TaxonMRPAmount is
                        ' taken from the full MRP divided by SaleUnit, while VATV uses the
                        ' per-piece TPURP.
                        If Tax4FreeQuantity AndAlso FreeQuantity <> 0 Then
                            TNS = SalePrice * FreeQuantity / SaleUnit
                            TPURP = MRP / PSU
                            If SalePrice = 0 Then
                                TPURP = 0
                            End If
                            SubTotal = TPURP * Quantity
                            TMRP = MRP * (Quantity + FreeQuantity) / SaleUnit * CTT.Taxonmrp / 100
                            ComputeNetSales.TaxonMRPAmount = TMRP
                            ComputeNetSales.ReworkedMRP = TPURP
                            SubTotal = TPURP * (Quantity + FreeQuantity)
                            FVAT = TPURP * FreeQuantity * CTT.Taxonmrp / 100
                            ComputeNetSales.FreeVATAmout = FVAT
                            VATV = SubTotal * CTT.Taxonmrp / 100
                        Else
                            ' With a zero sold quantity SubTotal is still 0 here, so VATV is 0.
                            VATV = SubTotal * CTT.Taxonmrp / 100
                            TMRP = MRP * Quantity / SaleUnit * CTT.Taxonmrp / 100
                            ComputeNetSales.TaxonMRPAmount = TMRP
                        End If
                        If CTT.CESS > 0 Then
                            CESSV = VATV * CTT.CESS / 100
                            If Not CTT.Mrpinclusive Then
                                VATV += CESSV
                            End If
                        End If
                        ComputeNetSales.VATAmount = VATV
                        ComputeNetSales.CESSAmt = CESSV
                        ComputeNetSales.ExciseDutyValue = ExciseV
                        ComputeNetSales.TaxInclusive = False
                        ComputeNetSales.OverallDiscountValue = DiscountV
                        If Not TaxAfterDiscount AndAlso ComputeNetSales.GrossAmount = 0 Then
                            ComputeNetSales.VATAmount = 0.0
                        End If
                        Exit Function
                    End If
                Else
                    ' This is reached when the sales rates fit none of the branches above, for
                    ' example a surcharge alone, or a local rate together with an MRP rate.
                    ' GrossAmount is stored before excise is added, so it leaves out ExciseV,
                    ' which is reported on its own.
                    SubTotal = SalePrice * Quantity / SaleUnit
                    ComputeNetSales.GrossAmount = SubTotal
                    If ExciseDutyInclusive AndAlso ExciseDuty <> 0 Then
                        ExciseV = ExciseDuty * Quantity / SaleUnit
                    End If
                    SubTotal += ExciseV
                    ComputeNetSales.ExciseDutyValue = ExciseV
                    ComputeNetSales.VATAmount = 0.0
                    ComputeNetSales.CESSAmt = 0.0
                    Exit Function
                End If
            End If
            ' This is reached only through the purchase-tax branch when the purchase tax has a
            ' surcharge and no other rate. All fields are then returned at their defaults.
            Return New NetAmount
        Catch Ex As Exception
            ' Lookup failures and errors in the calculations all reach the caller as exceptions.
            Throw Ex
        Finally
        End Try
    End Function
    ''' <summary>
    ''' The optional connection and transaction are cast to the SQL Server client types, so the
    ''' query can run inside the caller's open transaction. Nothing passes through as Nothing. Only
    ''' batches with positive stock count. Example: batches with (cost 10, stock 5) and (cost 12,
    ''' stock 2) give Stock 7 and StockVal 74. The summed ItemCost column is not read back.
    ''' </summary>
    Public Function GettingStockandStockValue4SingleBatch(ByVal Pcode As Integer, Optional ByVal TransCon As IDbConnection = Nothing, Optional ByVal Trans As IDbTransaction = Nothing) As StockandStockValue
        Dim DS As DataSet
        Dim RowCount As Integer
        DS = Util.GetDataSet4Query("Select IsNull(Sum(ItemCost),0) ItemCost, IsNull(Sum(Stock),0) Stock, IsNull(Sum(IsNull(ItemCost,0)*IsNull(Stock,0)),0) StockVal From Batches Where Stock > 0 And ProductCode=" & Pcode, CType(TransCon, SqlClient.SqlConnection), CType(Trans, SqlClient.SqlTransaction))
        ' An aggregate query without GROUP BY gives one row, and IsNull turns an empty match into
        ' zeros. The row check guards against an empty result set.
        If DS.Tables.Count <= 0 OrElse DS.Tables(0).Rows.Count <= 0 Then
            RowCount = 0
        Else
            RowCount = 1
        End If
        ' The integer RowCount is used as a Boolean here, so any non-zero value counts as true.
        If RowCount Then
            Dim SO As StockandStockValue
            ' Both values are converted from the query columns on assignment into the returned
            ' structure.
            SO.StockValue = DS.Tables(0).Rows(0)("StockVal")
            SO.Stock = DS.Tables(0).Rows(0)("Stock")
            Return (SO)
        Else
            'no products found
        End If
    End Function
End Class
