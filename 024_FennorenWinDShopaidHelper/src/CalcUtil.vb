'this class can be used for all types of calculations including tax calculations and report calcluations
Imports Fennoren
Imports Fennoren.DShopaid
Imports Fennoren.Win.Shopaid4Sql.ShopaidBaseClass
Imports Fennoren.DShopaid.Data4Sql
Imports Fennoren.DShopaid.Data4Sql.ProductInfoBase4Sql
Imports Fennoren.DShopaid.Data4Sql.AppConfig
Imports Fennoren.Win.Shopaid4Sql

Partial Public Class CalcUtil
    Dim CUtil As CalcUtil
    Public Shared DevExMessageBox As DevExpress.XtraEditors.XtraMessageBox
    Public Shared msgheader As String = IIf((Util.PackageId = 1) Or (Util.PackageId = 6), "Shopaid.Net-DE", "Shopaid.Net-RE")

    Public SCreditDeBitCollection As New Hashtable
    Public Shared defsrepcode As Integer

    ''' <summary>
    ''' Returns the markup as a percentage, either of MRP (MarginOption 0) or of SalePrice (any
    ''' other value). Example: SalePrice 80 and MRP 100 give 20 with option 0 and 25 otherwise. The
    ''' return type is Object because no As clause is given. Dividing Doubles by a zero MRP or
    ''' SalePrice gives Infinity or NaN rather than an exception.
    ''' </summary>
    Public Shared Function ComputeRetailMargin(ByVal SalePrice As Double, ByVal MRP As Double, Optional ByVal MarginOption As Short = 0)
        Try
            If MarginOption = 0 Then
                ' margin is based on MRP 
                Return ((MRP - SalePrice) / MRP) * 100
            Else
                'based on saleprice
                Return ((MRP - SalePrice) / SalePrice) * 100
            End If

        Catch ex As Exception
            ' On error the message is shown under the package-dependent caption, and the function
            ' then returns Nothing.
            DevExMessageBox.Show(ex.Message, msgheader, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Converts the percentage discounts into per-unit amounts and builds a per-unit cost (ICost).
    ''' It can add CST through GetCstValue, then totals sale and cost values and returns a Margin
    ''' object. The incoming ICost argument is always overwritten. Example: Qty 10, Freeunit 2,
    ''' PurchasePrice 50, ProductDiscount 10%, no overall discount and FreeAffectMargin True give
    ''' ICost = (45*10)/12 = 37.5.
    ''' </summary>
    Public Shared Function ComputeMargin(ByVal Qty As Double, ByVal SalePrice As Double, ByVal PurchasePrice As Double, ByVal ExDuty As Double, ByVal Freeunit As Double, _
    ByVal ProductDiscount As Double, ByVal OverallDiscount As Double, ByVal PPInclExiseDuty As Boolean, ByVal ConsiderProdDiscount As Boolean, _
    ByVal ConsiderOverallDiscount As Boolean, ByVal MarginMethod As Integer, ByVal ICost As Double, ByVal ConsiderFree As Boolean, _
    Optional ByVal FreeAffectMargin As Boolean = True, Optional ByVal CstAfterDiscount As Boolean = True, _
    Optional ByVal PurchaseTaxCode As Short = 0, Optional ByVal MarginWithCst As Boolean = False, Optional ByVal CostIncludesCST As Boolean = False) As Object

        Try
            Dim HValue As Double, HPurchaseValue As Double, HIMargin As Double, HMarginValue As Double, TmpPurchaseValue As Double
            Dim co As IDbConnection

            'compute the costprice from teh purchase price
            If PPInclExiseDuty = True Then
                ' ProductDiscount is reused and holds an amount after this line, so the next line
                ' applies the overall percentage to the price left after the product discount.
                ' Example: price 110, duty 10, 10% and 5% give 10 and (110-10-10)*0.05 = 4.5.
                ProductDiscount = (PurchasePrice - ExDuty) * (ProductDiscount / 100)
                OverallDiscount = (PurchasePrice - ExDuty - ProductDiscount) * (OverallDiscount / 100)

            Else
                ProductDiscount = PurchasePrice * (ProductDiscount / 100)
                OverallDiscount = (PurchasePrice - ProductDiscount) * (OverallDiscount / 100)

            End If

            If ConsiderProdDiscount = True And ConsiderOverallDiscount = True Then
                ' With FreeAffectMargin the discounted cost of the paid quantity is spread over
                ' paid plus free units, which lowers the unit cost. A zero Qty with no free units
                ' divides zero by zero and gives NaN.
                ICost = ((PurchasePrice - (ProductDiscount + OverallDiscount)) * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)
            ElseIf ConsiderProdDiscount = True And ConsiderOverallDiscount = False Then
                ICost = ((PurchasePrice - ProductDiscount) * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)
            ElseIf ConsiderProdDiscount = False And ConsiderOverallDiscount = True Then
                ICost = ((PurchasePrice - OverallDiscount) * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)
            Else
                ICost = (PurchasePrice * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)
            End If
            ' The CST base is the discounted price when CstAfterDiscount is set, using only the
            ' discounts the flags select. Otherwise it is the gross price. The result of
            ' GetCstValue for PurchaseTaxCode on the user connection is added to the unit cost.
            If MarginWithCst = True Then
                If CstAfterDiscount = True Then
                    If ConsiderProdDiscount = True And ConsiderOverallDiscount = True Then
                        TmpPurchaseValue = ((PurchasePrice - (ProductDiscount + OverallDiscount)) * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)
                    ElseIf ConsiderProdDiscount = True And ConsiderOverallDiscount = False Then
                        TmpPurchaseValue = ((PurchasePrice - ProductDiscount) * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)

                    ElseIf ConsiderProdDiscount = False And ConsiderOverallDiscount = True Then
                        TmpPurchaseValue = ((PurchasePrice - OverallDiscount) * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)

                    Else
                        TmpPurchaseValue = (PurchasePrice * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)

                    End If
                Else
                    TmpPurchaseValue = (PurchasePrice * Qty) / IIf(FreeAffectMargin = True, Qty + Freeunit, Qty)
                End If
                co = Util.UserCon
                ICost = ICost + CalcUtil.GetCstValue(TmpPurchaseValue, PurchaseTaxCode, co)
            End If


            ' When ConsiderFree is set, free units count on both sides: they are costed at ICost
            ' and valued at SalePrice. Continuing the example with SalePrice 60, the cost value is
            ' 450 and the sale value is 720.
            If ConsiderFree = True Then
                HPurchaseValue = ICost * (Qty + Freeunit)
                HValue = (SalePrice * (Qty + Freeunit))

            Else
                HPurchaseValue = ICost * Qty
                HValue = SalePrice * Qty
            End If

            'margin value
            HMarginValue = HValue - HPurchaseValue
            ' MarginMethod 1 divides the margin by the sale value, and any other value divides it
            ' by the cost value. In the example the margin value is 270, which gives 37.5% and 60%
            ' respectively.
            If MarginMethod = 1 Then
                'based on sale price
                ' margin = margin value / sale value
                HIMargin = (HMarginValue / HValue) * 100
            Else
                'based on cost price
                'margin= margin value / cost value
                HIMargin = (HMarginValue / HPurchaseValue) * 100
            End If
            'assign values
            Dim ItemMargin As New Margin
            ItemMargin.MarginPercentage = HIMargin
            ItemMargin.MarginValue = HMarginValue
            ItemMargin.SaleValue = HValue
            ItemMargin.CostValue = HPurchaseValue

            Return ItemMargin

        Catch ex As Exception
            ' Errors are shown under a fixed caption instead of msgheader, and the caller receives
            ' Nothing instead of a Margin.
            DevExMessageBox.Show(ex.Message, "Dshoapid", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Works out the unit cost to record for a purchased item. Unlike ComputeMargin, it adds excise
    ''' duty into the price, applies CST when CostIncludesCST is set and can average the result with
    ''' existing stock. Errors are passed to the caller rather than shown.
    ''' </summary>
    Public Shared Function ComputeItemCost(ByVal Qty As Double, ByVal PurchasePrice As Double, ByVal ProductDiscount As Double, _
    ByVal FreeUnit As Double, ByVal OverallDiscount As Double, ByVal ExDuty As Double, ByVal ProdDiscAffectCost As Boolean, _
    ByVal OverallDiscAffectCost As Boolean, ByVal FreeAffectCost As Boolean, Optional ByVal CstAfterDiscount As Boolean = True, _
    Optional ByVal PurchaseTaxCode As Short = 0, Optional ByVal CostIncludesCST As Boolean = False, _
    Optional ByVal PPInclExiseDuty As Boolean = False, Optional ByVal SingleBatch As Boolean = False, Optional ByVal PreviousStockValue As Double = 0, Optional ByVal PreviousStock As Double = 0) As Object
        Dim ICost As Double
        Dim CoInfo As Data4Sql.OptionGroup
        Dim OptACostValue, OptPPIncTaxParam, OptUnitCost As Data4Sql.OptionParameter
        Dim co As IDbConnection
        Try
            co = Util.UserCon
            'compute the costprice from the purchase price
            If PPInclExiseDuty = True Then
                ProductDiscount = (PurchasePrice - ExDuty) * (ProductDiscount / 100)
                OverallDiscount = (PurchasePrice - ExDuty - ProductDiscount) * (OverallDiscount / 100)
            Else
                ProductDiscount = PurchasePrice * (ProductDiscount / 100)
                OverallDiscount = (PurchasePrice - ProductDiscount) * (OverallDiscount / 100)
            End If

            ' The discounts were already worked out on the price without duty, and the duty is
            ' added to the price only afterwards. Example: price 100, duty 10, 10% product
            ' discount gives a discount of 10, a price of 110 and a unit cost of 100.
            If Not PPInclExiseDuty Then PurchasePrice = PurchasePrice + ExDuty

            If ProdDiscAffectCost = True And OverallDiscAffectCost = True Then
                ICost = ((PurchasePrice - (ProductDiscount + OverallDiscount)) * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
            ElseIf ProdDiscAffectCost = True And OverallDiscAffectCost = False Then
                ICost = ((PurchasePrice - ProductDiscount) * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
            ElseIf ProdDiscAffectCost = False And OverallDiscAffectCost = True Then
                ICost = ((PurchasePrice - OverallDiscount) * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
            ElseIf ProdDiscAffectCost = False And OverallDiscAffectCost = False Then
                ICost = (PurchasePrice * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
            End If

            If CostIncludesCST Then
                Dim Tmp1 As Double
                If CstAfterDiscount Then
                    ' This CST base subtracts both discounts whatever ProdDiscAffectCost and
                    ' OverallDiscAffectCost say, so it can differ from the cost base above.
                    Tmp1 = ((PurchasePrice - (ProductDiscount + OverallDiscount)) * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
                Else
                    Tmp1 = (PurchasePrice * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
                End If
                ICost += CalcUtil.GetCstValue(Tmp1, PurchaseTaxCode, co)
            End If
            If SingleBatch Then
                If Not PreviousStockValue = 0 And Not PreviousStock = 0 Then
                    ' Replaces the new unit cost with a weighted average over old and new stock,
                    ' but only when both the previous value and the previous quantity are nonzero.
                    ' Example: value 500 over 10 units plus 5 units at 60 gives (500+300)/15 =
                    ' 53.33.
                    ICost = (PreviousStockValue + (ICost * Qty)) / (PreviousStock + Qty)
                End If
            End If

            Return ICost

        Catch ex As System.Exception
            ' Rethrowing with Throw ex passes the exception to the caller, and its stack trace
            ' starts at this line.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Like ComputeItemCost, but the cost is built from GAmt instead of PurchasePrice, while the
    ''' discounts are still worked out from PurchasePrice. Duty only reduces the discount base here,
    ''' and the CST-related parameters take no part in the result.
    ''' </summary>
    Public Shared Function ComputeItemCostForFree(ByVal Qty As Double, ByVal PurchasePrice As Double, ByVal ProductDiscount As Double, _
    ByVal FreeUnit As Double, ByVal OverallDiscount As Double, ByVal ExDuty As Double, ByVal GAmt As Double, _
    ByVal ProdDiscAffectCost As Boolean, ByVal OverallDiscAffectCost As Boolean, ByVal FreeAffectCost As Boolean, _
    Optional ByVal CstAfterDiscount As Boolean = True, Optional ByVal PurchaseTaxCode As Short = 0, Optional ByVal CostIncludesCST As Boolean = False, _
    Optional ByVal PPInclExiseDuty As Boolean = False) As Object

        Dim ICost As Double
        Dim co As IDbConnection
        Try
            co = Util.UserCon
            'compute the costprice from the purchase price
            If PPInclExiseDuty = True Then
                ProductDiscount = (PurchasePrice - ExDuty) * (ProductDiscount / 100)
                OverallDiscount = (PurchasePrice - ExDuty - ProductDiscount) * (OverallDiscount / 100)
            Else
                ProductDiscount = PurchasePrice * (ProductDiscount / 100)
                OverallDiscount = (PurchasePrice - ProductDiscount) * (OverallDiscount / 100)
            End If

            ' Reads the PURCHASE option group through the user connection, then looks up the
            ' parameter keyed by the text matched below within that group.
            Dim CoInfo = New OptionGroup("OptionGroupDescription like 'PURCHASE'", co, Nothing)
            Dim OptACostValue = New OptionParameter("OptionGroupId=" & CoInfo.OptionGroupID & "and ParameterKey like 'Accpet itemcost'", co, Nothing)
            ' A cost is computed only when the parameter value is 0. For any other value ICost is
            ' never set, and 0 is returned.
            If OptACostValue.Parametervalue = 0 Then
                If ProdDiscAffectCost = True And OverallDiscAffectCost = True Then
                    ICost = ((GAmt - (ProductDiscount + OverallDiscount)) * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
                ElseIf ProdDiscAffectCost = True And OverallDiscAffectCost = False Then
                    ICost = ((GAmt - ProductDiscount) * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
                ElseIf ProdDiscAffectCost = False And OverallDiscAffectCost = True Then
                    ICost = ((GAmt - OverallDiscount) * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
                ElseIf ProdDiscAffectCost = False And OverallDiscAffectCost = False Then
                    ICost = (GAmt * Qty) / IIf(FreeAffectCost = True, Qty + FreeUnit, Qty)
                End If
            End If
            Return ICost

        Catch ex As System.Exception
            Throw ex
        End Try


    End Function
    ''' <summary>
    ''' Treats MRP as tax-inclusive and works out the return value from it. It applies the LessP
    ''' percentage discount and then takes the tax back out. The results are written through the
    ''' implicit variable named after the function, whose fields form the returned NetAmount.
    ''' </summary>
    Public Shared Function ComputeNetPurchaseReturnBasedOnMRP(ByVal Quantity As Double, ByVal MRP As Double, ByVal LessP As Double, _
                                                             Optional ByVal PurchaseTaxCode As Integer = 0, Optional ByVal FreeQty As Double = 0, _
                                                             Optional ByVal ComputeTaxForFree As Boolean = False) As NetAmount
        Dim CentralSalesTax, GAmt, SCStTaxAmt, DiscValue As Double
        Dim TaxRow As DataRow()
        Try
            Dim co As IDbConnection = Util.UserCon
            ' A tax code of 0 skips the lookup and leaves the rate at 0, so no tax is extracted. A
            ' missing tax table or an unknown code stops the calculation with an exception.
            If PurchaseTaxCode <> 0 Then
                If DSTax Is Nothing Then Throw New Exception("Tax Data not Found")
                If DSTax.Tables.Count <= 0 Then Throw New Exception("Tax Data not Found")
                TaxRow = DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                ' An unknown code is checked against the invalid-tax table so the message can tell
                ' an invalid tax apart from one that does not exist. Both cases end in an
                ' exception.
                If TaxRow.Length = 0 Then

                    If Not (DSInvalidTax Is Nothing) Then
                        If DSInvalidTax.Tables.Count > 0 Then
                            TaxRow = DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                            If (Not TaxRow.Length = 0) Then Throw New Exception("Invalid Purchase Tax")
                        End If
                    End If
                    Throw New Exception("Purchase Tax not Found")

                End If

                'get the scst to be applied to the base quantity (outright ) purchase
                If Not Val(TaxRow(0)("LocalSalesTax")) = 0 Then
                    CentralSalesTax = Val(TaxRow(0)("LocalSalesTax"))
                ElseIf Not Val(TaxRow(0)("CentralSalesTax")) = 0 Then
                    CentralSalesTax = Val(TaxRow(0)("CentralSalesTax"))
                End If
            End If

            GAmt = (Quantity * MRP)   'this grossamt is excluding scst
            DiscValue = 0

            ' A zero or negative LessP leaves the gross amount as it is and records a discount
            ' value of 0.
            If LessP > 0 Then
                DiscValue = GAmt * (LessP / 100)
                GAmt = GAmt - DiscValue
            End If
            ComputeNetPurchaseReturnBasedOnMRP.GrossAmount = GAmt
            ' The tax is backed out of the discounted gross rather than added on top. Example: 10
            ' units at MRP 11 with a 10% rate give a gross of 110, a net of 100 and tax of 10.
            ' With ComputeTaxForFree, 2 free units add (22/1.1)*0.1 = 2.
            If Not CentralSalesTax = 0 Then
                ComputeNetPurchaseReturnBasedOnMRP.GrossAmount = GAmt / (1 + (CentralSalesTax / 100))
                SCStTaxAmt = ComputeNetPurchaseReturnBasedOnMRP.GrossAmount * CentralSalesTax / 100
                If ComputeTaxForFree Then ComputeNetPurchaseReturnBasedOnMRP.FreeVATAmout = ((FreeQty * MRP) / (1 + (CentralSalesTax / 100))) * CentralSalesTax / 100
            End If
            ' FreeVATAmout is set only when ComputeTaxForFree is true and the rate is nonzero. In
            ' the example VATAmount is 10 + 2 = 12.
            ComputeNetPurchaseReturnBasedOnMRP.VATAmount = SCStTaxAmt + ComputeNetPurchaseReturnBasedOnMRP.FreeVATAmout
            ComputeNetPurchaseReturnBasedOnMRP.OverallDiscountPercent = LessP
            ComputeNetPurchaseReturnBasedOnMRP.OverallDiscountValue = DiscValue

            'return the object
        Catch ex As System.Exception
            ' Exceptions, including the tax lookup failures above, go to the caller.
            Throw ex
        End Try
    End Function


End Class
