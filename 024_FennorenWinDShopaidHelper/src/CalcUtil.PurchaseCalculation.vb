' Computes the money amounts for one purchase line and records cancelled or modified transactions.
' ComputeNetPurchase looks up the purchase and sales tax rows in the shared Util1.DSTax dataset
' and turns percentage discounts into amounts. It then applies one of three purchase-tax paths, or
' an untaxed path, and returns a NetAmount with gross, VAT, cess, CST and discount values.
' UpdateBackDateProcess reuses or creates a CancelledOrModifiedTransactionDetail row and stamps it
' with dates and status. It saves the row through the caller's connection and transaction. Both
' read their behaviour switches through Util.GetOptionParameter, and Util1.DSTax must be loaded
' before ComputeNetPurchase is called.
Imports Fennoren.DShopAid.Data4Sql
Imports Fennoren.DShopaid
Imports System.Data.SqlClient
Imports Fennoren.DShopaid.DataAccessLayer
Partial Public Class CalcUtil

#Region "Purchase Calculation"
    ''' <summary>
    ''' ProductDiscount, OverallDiscount and TradeDiscount come in as percentages and are
    ''' overwritten with amounts before any tax is worked out. Purchase tax rates drive every
    ''' calculation; from the sales tax row only its Inactive flag is used. Each taxed branch
    ''' returns early, and anything not matched falls through to the untaxed path at the end.
    ''' </summary>
    Public Shared Function ComputeNetPurchase(ByVal Quantity As Double, ByVal MRP As Double, ByVal SalePrice As Double, ByVal PurchasePrice As Double, ByVal ExDuty As Double, ByVal SaleUnit As Double, ByVal PurchaseUnit As Double, ByVal PurchaseTaxCode As Integer, ByVal SalesTaxCode As Integer, ByVal Freeunit As Double, ByVal ProductDiscount As Double, ByVal OverallDiscount As Double, ByVal TaxAfterDiscount As Boolean, ByVal TaxForFree As Boolean, ByVal TaxAfterDiscountOverall As Boolean, Optional ByVal PPInclExiseDuty As Boolean = False, Optional ByVal LocalFreeTaxOption As Boolean = False, Optional ByVal CSTAfterDiscount As Boolean = False, Optional ByVal TradeDiscount As Double = 0, Optional ByVal TradeDiscAfterPD As Boolean = False) As NetAmount
        '' Note that the passed in pp doesnt include exise duty ;
        ''So the calculation should also factor this in.
        'Sales tax is applicable only on sales and saleable items. so its calculated on salesunit only.
        '' ALWAYS GROSS AMOUNT SHOULD BE EXCLUDE OVERALL DISCOUNT AND PRODUCT DISCOUNT 
        Try

            ' Unless the global sales option allows it (the option value is non-zero), a negative
            ' quantity such as a return gets no overall discount.
            If Val(Util.GetOptionParameter(enuOptionParameters.IGlobalSalesNOptions, "OverAll Discount Applicable For Negative Quantity", False, False, Nothing, Nothing, Nothing)) = 0 Then
                If Quantity < 0 Then
                    OverallDiscount = 0
                End If
            End If
            Dim CST As Double, LocalVAT As Double, taxbeforediscountonmrp As Double, Lvat As Double, SecSurcharge As Double, TaxonMrp As Double
            Dim Tax As TaxStruct, Percentdiscount As Double, MrpInclusive As Boolean, NonTaxqty As Double
            ' Tax rows come from shared state filled elsewhere, so a missing or empty dataset
            ' stops the calculation with an exception.
            If Util1.DSTax Is Nothing Then
                Throw New Exception("Tax Data not Found")
            End If
            If Util1.DSTax.Tables.Count <= 0 Then
                Throw New Exception("Tax Data not Found")
            End If
            Dim SalesTaxDr() As DataRow = Util1.DSTax.Tables(0).Select("TaxCode=" & SalesTaxCode)
            ' A code missing from the active table is looked up in DSInvalidTax so the error can
            ' tell an invalid tax apart from one that does not exist. Both cases throw.
            If SalesTaxDr.Length = 0 Then
                If Not Util1.DSInvalidTax Is Nothing Then
                    If Util1.DSInvalidTax.Tables.Count > 0 Then
                        SalesTaxDr = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & SalesTaxCode)
                        If SalesTaxDr.Length <> 0 Then
                            Throw New Exception("Invalid Sales Tax")
                        End If
                    End If
                End If
                Throw New Exception("Sales Tax not Found")
            End If
            ' Only the first matching row is copied. Of these fields, only Inactive is read later.
            With Tax
                .Taxcode = CInt(SalesTaxDr(0)("Taxcode"))
                .Description = SalesTaxDr(0)("Description")
                .Centralsalestax = SalesTaxDr(0)("Centralsalestax")
                .Localsalestax = SalesTaxDr(0)("Localsalestax")
                .Surcharge = SalesTaxDr(0)("Surcharge")
                .Taxonmrp = SalesTaxDr(0)("Taxonmrp")
                .Mrpinclusive = SalesTaxDr(0)("Mrpinclusive")
                .Taxmode = SalesTaxDr(0)("Taxmode")
                .TaxApplicable = SalesTaxDr(0)("TaxApplicable")
                .CESS = SalesTaxDr(0)("CESS")
                .Inactive = SalesTaxDr(0)("Inactive")
            End With
            ' The purchase tax row gets the same lookup and error handling, and its rates are used
            ' for all amounts below.
            Dim PurchaseTaxDr() As DataRow = Util1.DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
            If PurchaseTaxDr.Length = 0 Then
                If Not Util1.DSInvalidTax Is Nothing Then
                    If Util1.DSInvalidTax.Tables.Count > 0 Then
                        PurchaseTaxDr = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                        If PurchaseTaxDr.Length <> 0 Then
                            Throw New Exception("Invalid Purchase Tax")
                        End If
                    End If
                End If
                Throw New Exception("Purchase Tax not Found")
            End If
            Dim Ptax As TaxStruct
            With Ptax
                .Taxcode = CInt(PurchaseTaxDr(0)("Taxcode"))
                .Description = PurchaseTaxDr(0)("Description")
                .Centralsalestax = PurchaseTaxDr(0)("Centralsalestax")
                .Localsalestax = PurchaseTaxDr(0)("Localsalestax")
                .Surcharge = PurchaseTaxDr(0)("Surcharge")
                .Taxonmrp = PurchaseTaxDr(0)("Taxonmrp")
                .Mrpinclusive = PurchaseTaxDr(0)("Mrpinclusive")
                .Taxmode = PurchaseTaxDr(0)("Taxmode")
                .TaxApplicable = PurchaseTaxDr(0)("TaxApplicable")
                .CESS = PurchaseTaxDr(0)("CESS")
                .Inactive = PurchaseTaxDr(0)("Inactive")
            End With


            ' For a purchase tax with a local or central rate and no MRP rate, free units are
            ' taxed only when LocalFreeTaxOption is set. With an MRP rate, TaxForFree is kept as
            ' passed.
            If (Ptax.Localsalestax <> 0 Or Ptax.Centralsalestax <> 0) And Ptax.Taxonmrp = 0 Then
                'If TaxForFree checkbox is not selected , then NonTaxqty not considered for sales tax
                If Not LocalFreeTaxOption Then
                    TaxForFree = False
                End If
            End If
            Dim netpurchase As NetAmount
            'calculate discounts
            netpurchase.nTradeDiscAmount = 0
            If PPInclExiseDuty Then
                ' The trade percentage is taken out of the product percentage before it becomes an
                ' amount. Excise is removed from the price first because the price includes it.
                ' Example: price 100, qty 10, product 10%, trade 2% gives 1000 × 8% = 80. Overall
                ' 5% is then charged on 1000 − 80 = 920, giving 46.
                ProductDiscount = ((PurchasePrice - ExDuty) * Quantity) * ((ProductDiscount - TradeDiscount) / 100)
                OverallDiscount = (((PurchasePrice - ExDuty) * Quantity) - ProductDiscount) * (OverallDiscount / 100)
            Else
                ProductDiscount = ((PurchasePrice) * Quantity) * ((ProductDiscount - TradeDiscount) / 100)
                OverallDiscount = ((PurchasePrice * Quantity) - ProductDiscount) * (OverallDiscount / 100)

            End If
            ' This first trade amount is always taken on the full price × quantity, so 1000 × 2% =
            ' 20 in the example. Branches with TradeDiscAfterPD recompute it.
            If TradeDiscount > 0 Then
                netpurchase.nTradeDiscAmount = ((PurchasePrice) * Quantity) * (TradeDiscount / 100)
            End If
            'Round off is done at disp. time related to the option ( Perline, Overall)
            If Ptax.Centralsalestax <> 0 Then
                ' The CST base is price plus excise (unless the price already includes it) times
                ' paid plus taxable free units. After discount, it is reduced by all three
                ' discounts. Example: 1000 at 2% gives 20; after discount (1000 − 80 − 46 − 20) ×
                ' 2% = 17.08.
                If CSTAfterDiscount Then
                    CST = ((((PurchasePrice + IIf(PPInclExiseDuty = True, 0, ExDuty)) * (Quantity + IIf(TaxForFree = True, Freeunit, 0))) - (ProductDiscount + OverallDiscount + netpurchase.nTradeDiscAmount)) * (Ptax.Centralsalestax / 100))
                Else
                    CST = (((PurchasePrice + IIf(PPInclExiseDuty = True, 0, ExDuty)) * (Quantity + IIf(TaxForFree = True, Freeunit, 0))) * (Ptax.Centralsalestax / 100))
                End If
            End If

            ' The taxed branches run only when the purchase tax carries some rate and the sales
            ' tax is not inactive. Otherwise the untaxed path returns VAT and cess as zero but
            ' still returns CST.
            If (Ptax.Surcharge <> 0 Or Ptax.Centralsalestax <> 0 Or Ptax.Localsalestax <> 0 Or Ptax.Taxonmrp <> 0) And Not Tax.Inactive Then
                If Ptax.Localsalestax <> 0 Then
                    If PPInclExiseDuty Then
                        ' The VAT base includes free units when taxed, plus the CST amount, so
                        ' local VAT is charged on top of CST.
                        taxbeforediscountonmrp = ((PurchasePrice * (Quantity + IIf(TaxForFree = True, Freeunit, 0))) + CST)
                    Else
                        taxbeforediscountonmrp = (((PurchasePrice + ExDuty) * (Quantity + IIf(TaxForFree = True, Freeunit, 0))) + CST)
                    End If
                    ' When trade discount follows product discount, its amount is recomputed on
                    ' the VAT base less product and overall discounts, replacing the earlier
                    ' figure.
                    If TradeDiscount > 0 And TradeDiscAfterPD Then
                        netpurchase.nTradeDiscAmount = (taxbeforediscountonmrp - (ProductDiscount + OverallDiscount)) * (TradeDiscount / 100)
                    End If
                    ' The two flags choose which discounts reduce the VAT base. Product and trade
                    ' discounts follow TaxAfterDiscount, and the overall discount follows
                    ' TaxAfterDiscountOverall. Example: base 1000, product 80, trade 20, overall
                    ' 46, VAT 5% with both set gives 854 × 5% = 42.70.
                    If Not TaxAfterDiscount And TaxAfterDiscountOverall Then
                        LocalVAT = ((taxbeforediscountonmrp - OverallDiscount) * (Ptax.Localsalestax / 100))
                    ElseIf TaxAfterDiscount And TaxAfterDiscountOverall Then
                        LocalVAT = ((taxbeforediscountonmrp - (ProductDiscount + netpurchase.nTradeDiscAmount) - OverallDiscount) * (Ptax.Localsalestax / 100))
                    ElseIf Not TaxAfterDiscount And Not TaxAfterDiscountOverall Then
                        LocalVAT = (taxbeforediscountonmrp * (Ptax.Localsalestax / 100))
                    ElseIf TaxAfterDiscount And Not TaxAfterDiscountOverall Then
                        LocalVAT = ((taxbeforediscountonmrp - (ProductDiscount + netpurchase.nTradeDiscAmount)) * (Ptax.Localsalestax / 100))
                    End If
                    ' The base is reset to paid quantity only, without free units or CST, because
                    ' it now becomes the gross amount.
                    If PPInclExiseDuty Then
                        taxbeforediscountonmrp = PurchasePrice * Quantity
                    Else
                        taxbeforediscountonmrp = ((PurchasePrice + ExDuty) * Quantity)
                    End If
                    taxbeforediscountonmrp -= (ProductDiscount + OverallDiscount)
                    ' Gross takes all discounts off. With TradeDiscAfterPD the trade amount is
                    ' taken on the already discounted figure: 1000 − 80 − 46 = 874, 2% is 17.48,
                    ' and gross is 856.52.
                    If TradeDiscount > 0 And TradeDiscAfterPD Then
                        netpurchase.nTradeDiscAmount = (taxbeforediscountonmrp * (TradeDiscount / 100))
                        taxbeforediscountonmrp -= netpurchase.nTradeDiscAmount
                    ElseIf TradeDiscount > 0 And Not TradeDiscAfterPD Then
                        taxbeforediscountonmrp -= netpurchase.nTradeDiscAmount
                    End If
                    netpurchase.GrossAmount = taxbeforediscountonmrp
                    ' Cess is a percentage of the VAT and is folded into VATAmount. CESSAmt
                    ' reports the cess part separately, for example 1% of 42.70 = 0.427.
                    If Ptax.CESS > 0 Then

                        SecSurcharge = LocalVAT * Ptax.CESS / 100
                        LocalVAT += SecSurcharge
                    End If
                    netpurchase.VATAmount = LocalVAT
                    netpurchase.CESSAmt = SecSurcharge
                    netpurchase.CSTAmount = CST
                    netpurchase.OverallDiscountValue = OverallDiscount
                    ' Percentdiscount is not assigned in this method, so the value written is
                    ' zero.
                    netpurchase.OverallDiscountPercent = Percentdiscount
                    netpurchase.ProductDiscountValue = ProductDiscount
                    Return netpurchase
                ElseIf Ptax.Localsalestax = 0 And Ptax.Surcharge > 0 And Ptax.Taxmode = enuTaxMode.Simple Then
                    If PPInclExiseDuty Then
                        taxbeforediscountonmrp = ((PurchasePrice * (Quantity + IIf(TaxForFree = True, Freeunit, 0))) + CST)
                    Else
                        taxbeforediscountonmrp = (((PurchasePrice + ExDuty) * (Quantity + IIf(TaxForFree = True, Freeunit, 0))) + CST)
                    End If
                    If TradeDiscount > 0 And TradeDiscAfterPD Then
                        netpurchase.nTradeDiscAmount = (taxbeforediscountonmrp - (ProductDiscount + OverallDiscount)) * (TradeDiscount / 100)
                    End If
                    If Not TaxAfterDiscount And TaxAfterDiscountOverall Then
                        LocalVAT = ((taxbeforediscountonmrp - OverallDiscount) * (Ptax.Surcharge / 100))
                    ElseIf TaxAfterDiscount And TaxAfterDiscountOverall Then
                        LocalVAT = ((taxbeforediscountonmrp - (ProductDiscount + netpurchase.nTradeDiscAmount) - OverallDiscount) * (Ptax.Surcharge / 100))
                    ElseIf Not TaxAfterDiscount And Not TaxAfterDiscountOverall Then
                        LocalVAT = (taxbeforediscountonmrp * (Ptax.Surcharge / 100))
                    ElseIf TaxAfterDiscount And Not TaxAfterDiscountOverall Then
                        LocalVAT = ((taxbeforediscountonmrp - (ProductDiscount + netpurchase.nTradeDiscAmount)) * (Ptax.Surcharge / 100))
                    End If
                    If PPInclExiseDuty Then
                        taxbeforediscountonmrp = PurchasePrice * Quantity
                    Else
                        taxbeforediscountonmrp = ((PurchasePrice + ExDuty) * Quantity)
                    End If
                    taxbeforediscountonmrp -= (ProductDiscount + OverallDiscount)
                    If TradeDiscount > 0 And TradeDiscAfterPD Then
                        netpurchase.nTradeDiscAmount = (taxbeforediscountonmrp * (TradeDiscount / 100))
                        taxbeforediscountonmrp -= netpurchase.nTradeDiscAmount
                    ElseIf TradeDiscount > 0 And Not TradeDiscAfterPD Then
                        taxbeforediscountonmrp -= netpurchase.nTradeDiscAmount
                    End If
                    netpurchase.GrossAmount = taxbeforediscountonmrp
                    'Calculate Additional Surcharge on Sales Tax based
                    If Ptax.CESS > 0 Then
                        SecSurcharge = LocalVAT * Ptax.CESS / 100
                        LocalVAT += SecSurcharge
                    End If
                    netpurchase.VATAmount = LocalVAT
                    netpurchase.CESSAmt = SecSurcharge
                    netpurchase.CSTAmount = CST
                    netpurchase.OverallDiscountValue = OverallDiscount
                    netpurchase.OverallDiscountPercent = Percentdiscount
                    netpurchase.ProductDiscountValue = ProductDiscount
                    Return netpurchase
                ElseIf Ptax.Taxonmrp <> 0 Then
                    If Ptax.Mrpinclusive Then
                        ' An MRP that already includes tax has the tax stripped out. For example,
                        ' MRP 105 at 5% gives 100.
                        TaxonMrp = MRP / (1 + (Ptax.Taxonmrp / 100))
                    Else
                        TaxonMrp = MRP
                    End If
                    taxbeforediscountonmrp = ((TaxonMrp * (Quantity + IIf(TaxForFree = True, Freeunit, 0))) - ProductDiscount) - OverallDiscount
                    ' MRP tax ignores all discounts and counts free units when TaxForFree is set:
                    ' 100 × 10 × 5% = 50.
                    LocalVAT = (TaxonMrp * (Quantity + IIf(TaxForFree = True, Freeunit, 0)) * (Ptax.Taxonmrp / 100))
                    ' Gross still comes from the purchase price, not the MRP, so it matches the
                    ' other branches.
                    If PPInclExiseDuty Then
                        taxbeforediscountonmrp = (PurchasePrice * Quantity) - ProductDiscount - OverallDiscount
                    Else
                        taxbeforediscountonmrp = ((PurchasePrice + ExDuty) * Quantity) - ProductDiscount - OverallDiscount
                    End If
                    ' Here the trade amount, when applied after product discount, is taken on the
                    ' gross after product and overall discounts.
                    If TradeDiscount > 0 And TradeDiscAfterPD Then
                        netpurchase.nTradeDiscAmount = (taxbeforediscountonmrp * (TradeDiscount / 100))
                        taxbeforediscountonmrp -= netpurchase.nTradeDiscAmount
                    ElseIf TradeDiscount > 0 And Not TradeDiscAfterPD Then
                        taxbeforediscountonmrp -= netpurchase.nTradeDiscAmount
                    End If
                    netpurchase.GrossAmount = taxbeforediscountonmrp
                    ' OverallDiscountPercent is not set on this path.
                    netpurchase.CSTAmount = CST
                    If Ptax.CESS > 0 Then
                        SecSurcharge = LocalVAT * Ptax.CESS / 100
                        LocalVAT += SecSurcharge
                    End If
                    netpurchase.VATAmount = LocalVAT
                    netpurchase.CESSAmt = SecSurcharge
                    netpurchase.OverallDiscountValue = OverallDiscount
                    netpurchase.ProductDiscountValue = ProductDiscount
                    Return netpurchase
                End If
            End If
            ' The untaxed path is also reached by a purchase tax with only a central rate, so CST
            ' can still be non-zero here.
            If PPInclExiseDuty Then
                taxbeforediscountonmrp = ((PurchasePrice * Quantity) - (ProductDiscount + OverallDiscount))
            Else
                taxbeforediscountonmrp = ((PurchasePrice + ExDuty) * Quantity) - (ProductDiscount + OverallDiscount)
            End If
            LocalVAT = 0
            If TradeDiscount > 0 And TradeDiscAfterPD Then
                netpurchase.nTradeDiscAmount = (taxbeforediscountonmrp * (TradeDiscount / 100))
                taxbeforediscountonmrp -= netpurchase.nTradeDiscAmount
            ElseIf TradeDiscount > 0 And Not TradeDiscAfterPD Then
                taxbeforediscountonmrp -= netpurchase.nTradeDiscAmount
            End If
            netpurchase.GrossAmount = taxbeforediscountonmrp
            netpurchase.VATAmount = LocalVAT
            netpurchase.CESSAmt = 0
            netpurchase.CSTAmount = CST
            netpurchase.OverallDiscountValue = OverallDiscount
            netpurchase.ProductDiscountValue = ProductDiscount
            Return netpurchase
        Catch ex As Exception
            ' Errors, including the tax lookup messages above, go back to the caller.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Records that a transaction was cancelled or modified, inside the caller's open transaction.
    ''' It returns True once the row is updated and False on any exception, so callers must check
    ''' the result.
    ''' </summary>
    Public Shared Function UpdateBackDateProcess(ByVal SeriesTransId As Integer, ByVal TransNo As String, ByVal TransDate As DateTime, ByVal isModified As Boolean, ByVal TransCon As IDbConnection, ByVal Trans As IDbTransaction) As Boolean
        Try

            Dim CancelOrModifyDT As CancelledOrModifiedTransactionDetail
            Dim oDate As DateTime
            ' With operating dates on, the configured operating date is recorded; otherwise
            ' Util.GetDate supplies it.
            Dim UseOperatingDate As Boolean = Util.GetOptionParameter(enuOptionParameters.IGlobalOptions, "Use Operating Date", False, False, Nothing, Nothing, Nothing)
            If UseOperatingDate = True Then
                oDate = Util.GetOptionParameter(enuOptionParameters.IGlobalOptions, "Set Operating Date", False, False, Nothing, Nothing, Nothing)
            Else
                oDate = Util.GetDate(Nothing, Nothing, "")
            End If

            Try
                ' An existing unsent record for the same number, date and status is reused, so
                ' repeated calls for one transaction update a single row. Quotes in TransNo are
                ' doubled so they cannot break the filter string.
                CancelOrModifyDT = New CancelledOrModifiedTransactionDetail("TransNo = '" & Replace(TransNo, "'", "''") & "' And TransactionDate = '" & Format(TransDate, "MM/dd/yy") & "' And BillStatus = " & Math.Abs(Val(isModified)) & " And Sentstatus = 0", TransCon, Trans, False)
            Catch ex As CancelledOrModifiedTransactionDetailNotFoundException
                ' No matching row means a new detail bound to the same connection and transaction.
                CancelOrModifyDT = New CancelledOrModifiedTransactionDetail(TransCon, Trans)
            End Try
            If Util.GetOptionParameter(enuOptionParameters.IGlobalOptions, "Use Operating Date", False, False, Nothing, Nothing, Nothing) = True Then
                ' Under operating dates, the server's own clock is read with getDate() through the
                ' caller's transaction. Otherwise the local Util.GetDate value is used.
                CancelOrModifyDT.ServerDate = CDate(Util.ExecuteQryNSP(TransCon, CmdType.Text, ExecuteMode.ExecuteScalar, Trans, "Select getDate()", Nothing, Nothing))
            Else
                CancelOrModifyDT.ServerDate = Util.GetDate(Nothing, Nothing, "")
            End If
            CancelOrModifyDT.OperatingDate = oDate
            CancelOrModifyDT.SeriesTransId = SeriesTransId
            CancelOrModifyDT.TransactionDate = TransDate
            CancelOrModifyDT.TransNo = TransNo
            ' The status written matches the value used in the lookup filter, so the record can be
            ' found again while SentStatus stays 0.
            CancelOrModifyDT.BillStatus = CInt(Math.Abs(Val(isModified)))
            CancelOrModifyDT.SentStatus = 0
            ' The change joins the caller's transaction, and committing or rolling back stays with
            ' the caller.
            CancelOrModifyDT.Update()
            Return True
        Catch ex As Exception
            ' The exception is discarded; only the False result tells the caller the record was
            ' not saved.
            Return False
        End Try
    End Function
#End Region

End Class
