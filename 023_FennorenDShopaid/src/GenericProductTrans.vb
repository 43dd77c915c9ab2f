Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports Fennoren
Imports Fennoren.ShopaidExceptions
''' <summary>
''' Base for one row of the ProductTrans table. MustInherit, and both constructors are Protected, so
''' instances come only through derived classes. Every member declared here is a value type or
''' String. Adding a member of a non-serializable type would stop instances of this Serializable
''' class from serializing.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericProductTrans
    Inherits Fennoren.GenericWrapper


    ''' <summary>
    ''' The backing members hold the last loaded or assigned values. Only the property setters keep
    ''' DirtyFields and AssignmentParams in step with them. Writing an m_ member directly changes
    ''' the value in memory without recording it anywhere.
    ''' </summary>
    Private m_ProductCode As Integer

    ''' <summary>
    ''' Holds the default Date until a value is assigned or a non-NULL column is loaded.
    ''' </summary>
    Private m_MonthOfStatistics As Date

    ''' <summary>
    ''' Starts at 0.0 on every new instance, since neither constructor assigns it. A NULL
    ''' OpeningStock column on load leaves that 0.0 in place. A zero read back afterwards therefore
    ''' does not show whether the row held zero or NULL, and code that must tell the two apart has
    ''' to look at the row itself.
    ''' </summary>
    Private m_OpeningStock As Double

    ''' <summary>
    ''' Only its own getter and setter and the load routine touch this member. Nothing else in the
    ''' class reads it, so it never feeds a total worked out here. If OpeningStock changes from 100
    ''' to 80, this value stays at whatever was last loaded or assigned.
    ''' </summary>
    Private m_OpeningStockValue As Double

    ''' <summary>
    ''' As a Double, a figure such as 0.1 is kept as the nearest binary fraction. Adding such
    ''' members gives small residues: 0.1 + 0.2 yields 0.30000000000000004. Totals built from these
    ''' members need rounding or a tolerance before an equality test.
    ''' </summary>
    Private m_OpeningStockVAT As Double

    ''' <summary>
    ''' Nothing here scales or rounds the number on the way in or out. The getter hands back the
    ''' very Double that the loader or the setter last wrote.
    ''' </summary>
    Private m_PurchaseQuantity As Double

    ''' <summary>
    ''' The loader fills this with CType to Double. When the column is a Decimal with more
    ''' significant digits than a Double holds, about 15 to 17, the value is rounded to the nearest
    ''' Double as it is copied in, and the getter returns that rounded figure.
    ''' </summary>
    Private m_PurchaseValue As Double

    ''' <summary>
    ''' No constructor in this class assigns it. Until a load or a set it reads back as 0.0 through
    ''' PurchaseVAT, exactly as a row with a stored VAT of zero would.
    ''' </summary>
    Private m_PurchaseVAT As Double

    ''' <summary>
    ''' The sign is kept as given. A return recorded as 10 and one recorded as -10 are different
    ''' stored values, and neither the setter nor the loader turns one into the other. Callers
    ''' summing returns must know which convention the rows use.
    ''' </summary>
    Private m_PurchaseReturnQuantity As Double

    ''' <summary>
    ''' Like every Double member, it also accepts NaN or an infinity from a caller, because the
    ''' setter tests only IsAffected and ExpressionParams before storing. Such a value is then
    ''' recorded in AssignmentParams like any other number.
    ''' </summary>
    Private m_PurchaseReturnValue As Double

    ''' <summary>
    ''' Filled from the PurchaseReturnVAT column, which the loader reads straight after
    ''' PurchaseReturnValue. Each of the two is skipped on its own when its column is NULL.
    ''' </summary>
    Private m_PurchaseReturnVAT As Double

    ''' <summary>
    ''' Loaded from its own column rather than computed. After a load it matches the row even when
    ''' the row's figures do not agree with each other, for example 100 purchased, 10 returned and
    ''' 95 stored here.
    ''' </summary>
    Private m_PurchaseQuantityWithoutReturn As Double

    ''' <summary>
    ''' Each column is tested for NULL on its own. Suppose two loads run and the second row has
    ''' PurchaseValue filled but this column NULL. The two members then come from different rows:
    ''' PurchaseValue from the second and this one still from the first.
    ''' </summary>
    Private m_PurchaseValueWithoutReturn As Double

    ''' <summary>
    ''' This is the last of the purchase members. The loader moves on to the sale group right after
    ''' reading it, following the order in which the members are declared.
    ''' </summary>
    Private m_PurchaseVATWithoutReturn As Double

    ''' <summary>
    ''' Start of the sale group, laid out like the purchase group. First come quantity, value and
    ''' VAT, then the return trio, then the without-return trio, nine members in all.
    ''' </summary>
    Private m_SaleQuantity As Double

    ''' <summary>
    ''' While IsAffected is True the figure stays in this member, but no property hands it out,
    ''' because the getter throws instead of reading it. The value is readable again once IsAffected
    ''' is False, unless a load has replaced it in the meantime.
    ''' </summary>
    Private m_SaleValue As Double

    Private m_SaleVAT As Double

    ''' <summary>
    ''' Starts at 0.0 and, like the other return figures, is never subtracted from anything in this
    ''' class. The sale return quantity is only ever copied in or read out.
    ''' </summary>
    Private m_SaleReturnQuantity As Double

    ''' <summary>
    ''' Double is a primitive type, so this member travels with the object when the Serializable
    ''' class is serialized, together with every other figure of the row.
    ''' </summary>
    Private m_SaleReturnValue As Double

    Private m_SaleReturnVAT As Double

    ''' <summary>
    ''' The net sale quantity is stored, not worked out. A row holding 50 sold, 5 returned and 40
    ''' here loads exactly those three numbers, and no step in the loader notices that 50 minus 5 is
    ''' 45.
    ''' </summary>
    Private m_SaleQuantityWithoutReturn As Double

    Private m_SaleValueWithoutReturn As Double

    Private m_SaleVATWithoutReturn As Double

    ''' <summary>
    ''' Adjustment quantity and value are separate assignments. A caller that sets only
    ''' AdjustmentQuantity leaves m_AdjustmentValue as it was, and only "AdjustmentQuantity" is
    ''' added to DirtyFields.
    ''' </summary>
    Private m_AdjustmentQuantity As Double

    Private m_AdjustmentValue As Double

    Private m_AdjustmentVAT As Double

    ''' <summary>
    ''' TemporaryStock, DCTemporaryStock, TempFreeStock, TempDisStock and TemporaryStockValue each
    ''' have their own member and column. Setting one marks only its own name in DirtyFields and
    ''' leaves the other four as they were.
    ''' </summary>
    Private m_TemporaryStock As Double

    ''' <summary>
    ''' Start of the transfer-in group of quantity, value and VAT. The loader reads the three in
    ''' that order. If TransferInVAT were absent from the result set, quantity and value would
    ''' already hold the new row's figures when the load fails.
    ''' </summary>
    Private m_TransferInQuantity As Double

    Private m_TransferInValue As Double

    Private m_TransferInVAT As Double

    ''' <summary>
    ''' Start of the transfer-out group. It mirrors the transfer-in members, with its own three
    ''' columns, DirtyFields keys and parameter names.
    ''' </summary>
    Private m_TransferOutQuantity As Double

    Private m_TransferOutValue As Double

    Private m_TransferOutVAT As Double

    ''' <summary>
    ''' A stock figure with no value or VAT partner declared beside it, unlike the purchase, sale
    ''' and transfer groups around it.
    ''' </summary>
    Private m_DiscountStock As Double

    Private m_SalesDCIssuedQuantity As Double

    Private m_SalesDCIssuedValue As Double

    Private m_SalesDCIssuedVAT As Double

    ''' <summary>
    ''' The received side of the SalesDC figures. The loader reads it straight after the three
    ''' issued figures, and setting it leaves those three untouched.
    ''' </summary>
    Private m_SalesDCReceivedQuantity As Double

    Private m_SalesDCReceivedValue As Double

    Private m_SalesDCReceivedVAT As Double

    ''' <summary>
    ''' A different member from m_SalesDCIssuedQuantity despite the shared wording. The loader reads
    ''' every SalesDC column before any DC column.
    ''' </summary>
    Private m_DCIssuedQuantity As Double

    Private m_DCIssuedValue As Double

    Private m_DCIssuedVAT As Double

    ''' <summary>
    ''' The DC received trio is loaded after DC issued, and each member stands on its own. A row
    ''' with a received quantity but a NULL value keeps the previous value beside the new quantity.
    ''' </summary>
    Private m_DCReceivedQuantity As Double

    Private m_DCReceivedValue As Double

    Private m_DCReceivedVAT As Double

    ''' <summary>
    ''' Loaded after the DC received trio and before the pending purchase-order figures. A NULL here
    ''' on a fresh object leaves 0.0.
    ''' </summary>
    Private m_DCTemporaryStock As Double

    ''' <summary>
    ''' One of the Integer members, together with m_ProductCode, m_SaleTransactionCount and
    ''' m_PurchaseTransactionCount. Its range is -2147483648 to 2147483647, so a count that needs a
    ''' wider type can be neither assigned nor loaded here.
    ''' </summary>
    Private m_PendingPOCount As Integer

    Private m_PendingPOQuantity As Double

    ''' <summary>
    ''' Holds Date.MinValue until set or loaded. A NULL column never replaces it, and Date is a
    ''' value type, so a fresh object whose row has no LastBillDate reads back Date.MinValue rather
    ''' than Nothing.
    ''' </summary>
    Private m_LastBillDate As Date

    ''' <summary>
    ''' String members start as Nothing and stay Nothing when their column is NULL.
    ''' </summary>
    Private m_LastBillNumber As String

    ''' <summary>
    ''' Set and loaded apart from m_LastSalesReturnNumber. After a load where only the number column
    ''' is NULL, the new date sits beside the earlier number, or beside Nothing on a fresh object.
    ''' </summary>
    Private m_LastSalesReturnDate As Date

    ''' <summary>
    ''' A String reference, so it can hold Nothing, an empty string or any text. The getter returns
    ''' that same reference.
    ''' </summary>
    Private m_LastSalesReturnNumber As String

    Private m_LastGRNDate As Date

    ''' <summary>
    ''' Paired with m_LastGRNDate only by name. The loader and the setters treat the two as
    ''' unrelated members.
    ''' </summary>
    Private m_LastGRNNumber As String

    Private m_LastPurchaseReturnDate As Date

    Private m_LastPurchaseReturnNumber As String

    ''' <summary>
    ''' First of four adjustment markers, with m_LastAdjustmentNumber, m_LastAdjustmentQuantity and
    ''' m_LastStockAdjUser. They are declared far apart, and each is loaded from its own column and
    ''' set through its own property.
    ''' </summary>
    Private m_LastAdjustmentDate As Date

    Private m_LastAdjustmentNumber As String

    ''' <summary>
    ''' A column of a date-only type reaches this member with a midnight time part, and that time is
    ''' what the getter returns.
    ''' </summary>
    Private m_LastTransferInDate As Date

    Private m_LastTransferInNumber As String

    Private m_LastTransferOutDate As Date

    Private m_LastTransferOutNumber As String

    Private m_LastDCIssuedDate As Date

    Private m_LastDCIssuedNumber As String

    Private m_LastDCReceivedDate As Date

    Private m_LastDCReceivedNumber As String

    ''' <summary>
    ''' Date.MinValue until loaded or set. When this is compared with another date, for example to
    ''' pick the later of two purchase orders, an unloaded member counts as earlier than any real
    ''' date.
    ''' </summary>
    Private m_LastPODate As Date

    Private m_LastPONumber As String

    ''' <summary>
    ''' A replacement quantity separate from m_PurchaseReplacementQty, which is declared much later
    ''' and loaded near the end of the routine.
    ''' </summary>
    Private m_ReplacementQty As Double

    ''' <summary>
    ''' Before any load or set it is 0.0, the same as a product with zero stock. The getter alone
    ''' cannot tell "not loaded" from "nothing in hand".
    ''' </summary>
    Private m_StockInHand As Double

    ''' <summary>
    ''' First of three valuation pairs, at cost, sale and purchase price. Each value and each VAT is
    ''' a separate Double with its own column, so six assignments are needed to refresh all of them.
    ''' </summary>
    Private m_StockValueAtCostPrice As Double

    Private m_StockVATAtCostPrice As Double

    Private m_StockValueAtSalePrice As Double

    Private m_StockVATAtSalePrice As Double

    Private m_StockValueAtPurchasePrice As Double

    Private m_StockVATAtPurchasePrice As Double

    ''' <summary>
    ''' A whole-number count. A column holding 3.0 as a floating-point type loads as 3, and the
    ''' Integer type keeps fractions out of the member.
    ''' </summary>
    Private m_SaleTransactionCount As Integer

    Private m_PurchaseTransactionCount As Integer

    ''' <summary>
    ''' Start of the free-stock group: opening, received on purchase, issued on sale and in hand.
    ''' Each member is loaded and set on its own.
    ''' </summary>
    Private m_OpeningFreeStock As Double

    Private m_FreeStockReceivedOnPurchase As Double

    Private m_FreeStockIssuedOnSale As Double

    Private m_FreeStockInHand As Double

    Private m_StockIssued As Double

    Private m_Receipt As Double

    ''' <summary>
    ''' Declaration order here matches the order in which the loader reads columns. A failed load
    ''' can be matched against this list to see which members already hold the new row.
    ''' </summary>
    Private m_LastSalesDCReceivedDate As Date

    Private m_LastSalesDCReceivedNumber As String

    Private m_LastSalesDCIssuedDate As Date

    Private m_LastSalesDCIssuedNumber As String

    ''' <summary>
    ''' Opening figure of the discount-stock group with m_DiscountStockPurchase and
    ''' m_DiscountStockSales. m_DiscountStock, declared much earlier, is the fourth related member.
    ''' </summary>
    Private m_OpeningDiscountStock As Double

    Private m_DiscountStockPurchase As Double

    Private m_DiscountStockSales As Double

    ''' <summary>
    ''' The van stock members stand apart from the transfer members. A van receipt set here does not
    ''' change m_TransferInQuantity.
    ''' </summary>
    Private m_VanStockReceived As Double

    Private m_VanStockIssued As Double

    ''' <summary>
    ''' Held alongside m_OpeningStockValue. Loading a row fills both from their own columns, and
    ''' each is skipped only when its own column is NULL.
    ''' </summary>
    Private m_OpeningStockValueAtPurchase As Double

    Private m_OpeningStockVATAtPurchase As Double

    ''' <summary>
    ''' A single Double with no VAT partner. After a load it holds the row's figure or, if the
    ''' column was NULL, the earlier value.
    ''' </summary>
    Private m_CostOfSales As Double

    Private m_PendingTransitQty As Double

    Private m_TempFreeStock As Double

    Private m_TempDisStock As Double

    Private m_TemporaryStockValue As Double

    ''' <summary>
    ''' Start of the institute sales trio. Its VAT member uses the Vat spelling, unlike most VAT
    ''' members declared earlier.
    ''' </summary>
    Private m_InstituteSalesQty As Double

    Private m_InstituteSalesValue As Double

    Private m_InstituteSalesVat As Double

    ''' <summary>
    ''' The substockist trio, laid out like the institute trio before it and read in the same order.
    ''' </summary>
    Private m_SubstockistSalesQty As Double

    Private m_SubstockistSalesValue As Double

    Private m_SubstockistSalesVat As Double

    ''' <summary>
    ''' A Double, so a fractional last-order quantity such as 12.5 loads and stores unchanged.
    ''' </summary>
    Private m_LastPoQty As Double

    Private m_SalesReplacementValue As Double

    Private m_PurchaseReplacementValue As Double

    Private m_LastAdjustmentQuantity As Double

    ''' <summary>
    ''' Free text. Nothing in this class limits its length or trims it, on set or on load.
    ''' </summary>
    Private m_LastStockAdjUser As String

    Private m_PurchaseReplacementQty As Double

    ''' <summary>
    ''' Start of the issue and receipt pairs that close the member list. Each quantity has a value
    ''' partner but no VAT partner.
    ''' </summary>
    Private m_IssuedQuantity As Double

    Private m_IssuedValue As Double

    Private m_ReceiptQuantity As Double

    ''' <summary>
    ''' The last member declared and the last column read. Adding a new member after it and reading
    ''' that member after ReceiptValue keeps the two orders matching.
    ''' </summary>
    Private m_ReceiptValue As Double

    ''' <summary>
    ''' Every property below follows this shape. Both reading and writing throw
    ''' NoCurrentProductTransException while IsAffected is True, so values are available only while
    ''' IsAffected is False.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            ' The getter is guarded as well as the setter. Code that needs the value must read it
            ' while IsAffected is False.
            If Not (IsAffected) Then
                Return (m_ProductCode)
            Else
                ' Throwing here rather than returning 0 means a caller cannot mistake the default
                ' Integer for a real product code while IsAffected is True.
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is tested before ExpressionParams. When both conditions would block the
            ' assignment, the caller sees NoCurrentProductTransException and never
            ' ExpressionFoundException, so a handler written for the expression case is not
            ' reached in that state.
            If Not (IsAffected) Then
                ' A column already present in ExpressionParams under the same parameter name
                ' cannot also take a literal value. The check comes before any assignment, so a
                ' refused set leaves the member, DirtyFields and AssignmentParams exactly as they
                ' were.
                If (ExpressionParams.ContainsKey("@param_ProductCode")) Then
                    ' The incoming Value is dropped when this throws and is kept nowhere for a
                    ' later retry. The caller must assign it again once "@param_ProductCode" is no
                    ' longer a key in ExpressionParams.
                    Throw (New ExpressionFoundException("ProductCode"))
                End If
                ' No range check: zero and negative codes are stored as given.
                m_ProductCode = Value
                ' The key is spelled the same as the column read in SetFieldValuesToFieldMembers
                ' and as the text after @param_ on the next line. For every property the three
                ' spellings must stay identical.
                DirtyFields.Item("ProductCode") = "ProductCode"
                ' Worked example: setting ProductCode to 1045 stores 1045 in m_ProductCode,
                ' records "ProductCode" in DirtyFields and binds 1045 to "@param_ProductCode".
                ' Each parameter name is "@param_" followed by the column name.
                AssignmentParams.Item("@param_ProductCode") = Value
            Else
                ' This is thrown before any write. During the IsAffected state an attempted
                ' assignment therefore leaves the old code in the member and adds no key to
                ' DirtyFields or AssignmentParams.
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date property. Whatever time part the caller supplies is stored and bound unchanged.
    ''' Setting 15 March stores 15 March, not the first of the month.
    ''' </summary>
    Public Property MonthOfStatistics() As Date
        Get
            If Not (IsAffected) Then
                ' No constructor assigns this member, so before a load or set this returns
                ' Date.MinValue.
                Return (m_MonthOfStatistics)
            Else
                ' The same guard as in the setter. A report that reads MonthOfStatistics first
                ' fails here before it reads anything else.
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                ' The name passed to ExpressionFoundException is the bare column name, without the
                ' @param_ prefix used for the lookup.
                If (ExpressionParams.ContainsKey("@param_MonthOfStatistics")) Then
                    Throw (New ExpressionFoundException("MonthOfStatistics"))
                End If
                ' Written before the dirty mark and the parameter entry, as in every setter. If
                ' either of the later writes failed, the member would already hold the new month
                ' without a matching entry.
                m_MonthOfStatistics = Value
                DirtyFields.Item("MonthOfStatistics") = "MonthOfStatistics"
                AssignmentParams.Item("@param_MonthOfStatistics") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property OpeningStock() As Double
        Get
            If Not (IsAffected) Then
                Return (m_OpeningStock)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                ' The test uses the "@param_" form of the name, the same key the setter writes two
                ' steps later. Through this setter, an expression and a literal for OpeningStock
                ' can never both sit under that key.
                If (ExpressionParams.ContainsKey("@param_OpeningStock")) Then
                    Throw (New ExpressionFoundException("OpeningStock"))
                End If
                m_OpeningStock = Value
                DirtyFields.Item("OpeningStock") = "OpeningStock"
                AssignmentParams.Item("@param_OpeningStock") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check ties this value to OpeningStock. A value of 0 with a non-zero quantity is accepted
    ''' as given.
    ''' </summary>
    Public Property OpeningStockValue() As Double
        Get
            If Not (IsAffected) Then
                ' Returns the member unchanged. A value loaded as 2500 reads back as 2500 until a
                ' new load or assignment replaces it.
                Return (m_OpeningStockValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OpeningStockValue")) Then
                    Throw (New ExpressionFoundException("OpeningStockValue"))
                End If
                m_OpeningStockValue = Value
                DirtyFields.Item("OpeningStockValue") = "OpeningStockValue"
                AssignmentParams.Item("@param_OpeningStockValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of OpeningStockValue. Setting 18.5 here changes neither the value nor
    ''' the quantity.
    ''' </summary>
    Public Property OpeningStockVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_OpeningStockVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OpeningStockVAT")) Then
                    Throw (New ExpressionFoundException("OpeningStockVAT"))
                End If
                m_OpeningStockVAT = Value
                DirtyFields.Item("OpeningStockVAT") = "OpeningStockVAT"
                AssignmentParams.Item("@param_OpeningStockVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative, zero and fractional quantities are all accepted, since the type is Double with no
    ''' range check. For example, 2.75 is stored exactly as 2.75.
    ''' </summary>
    Public Property PurchaseQuantity() As Double
        Get
            If Not (IsAffected) Then
                ' Returns the Double as stored. Where implicit narrowing is allowed, a caller
                ' assigning the result to an Integer gets it rounded to even, so 2.5 becomes 2 and
                ' 3.5 becomes 4.
                Return (m_PurchaseQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseQuantity")) Then
                    Throw (New ExpressionFoundException("PurchaseQuantity"))
                End If
                m_PurchaseQuantity = Value
                DirtyFields.Item("PurchaseQuantity") = "PurchaseQuantity"
                AssignmentParams.Item("@param_PurchaseQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property PurchaseValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseValue")) Then
                    Throw (New ExpressionFoundException("PurchaseValue"))
                End If
                m_PurchaseValue = Value
                DirtyFields.Item("PurchaseValue") = "PurchaseValue"
                AssignmentParams.Item("@param_PurchaseValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The VAT figure is separate from PurchaseValue. Changing one leaves the other untouched.
    ''' </summary>
    Public Property PurchaseVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseVAT")) Then
                    Throw (New ExpressionFoundException("PurchaseVAT"))
                End If
                ' Storing 21 here after PurchaseValue was set to 100 adds a second, separate key
                ' to DirtyFields. Each of the two keys records only its own assignment.
                m_PurchaseVAT = Value
                DirtyFields.Item("PurchaseVAT") = "PurchaseVAT"
                AssignmentParams.Item("@param_PurchaseVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not reduce PurchaseQuantity or change PurchaseQuantityWithoutReturn. Each
    ''' member is assigned only through its own property.
    ''' </summary>
    Public Property PurchaseReturnQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseReturnQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseReturnQuantity")) Then
                    Throw (New ExpressionFoundException("PurchaseReturnQuantity"))
                End If
                m_PurchaseReturnQuantity = Value
                DirtyFields.Item("PurchaseReturnQuantity") = "PurchaseReturnQuantity"
                ' Setting PurchaseReturnQuantity to 10 on a row loaded with 100 purchased records
                ' only this key. "@param_PurchaseQuantity" is not added, so the purchase quantity
                ' stays out of the assignments gathered on this object.
                AssignmentParams.Item("@param_PurchaseReturnQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Nothing here compares it with PurchaseValue, so a return value larger than
    ''' the purchase value is accepted.
    ''' </summary>
    Public Property PurchaseReturnValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseReturnValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseReturnValue")) Then
                    Throw (New ExpressionFoundException("PurchaseReturnValue"))
                End If
                m_PurchaseReturnValue = Value
                DirtyFields.Item("PurchaseReturnValue") = "PurchaseReturnValue"
                AssignmentParams.Item("@param_PurchaseReturnValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property PurchaseReturnVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseReturnVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseReturnVAT")) Then
                    Throw (New ExpressionFoundException("PurchaseReturnVAT"))
                End If
                m_PurchaseReturnVAT = Value
                DirtyFields.Item("PurchaseReturnVAT") = "PurchaseReturnVAT"
                AssignmentParams.Item("@param_PurchaseReturnVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' This class does not compute this from PurchaseQuantity and PurchaseReturnQuantity. With
    ''' purchases of 100 and returns of 10, it stays whatever was last set or loaded until it is
    ''' assigned separately.
    ''' </summary>
    Public Property PurchaseQuantityWithoutReturn() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseQuantityWithoutReturn)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseQuantityWithoutReturn")) Then
                    Throw (New ExpressionFoundException("PurchaseQuantityWithoutReturn"))
                End If
                m_PurchaseQuantityWithoutReturn = Value
                DirtyFields.Item("PurchaseQuantityWithoutReturn") = "PurchaseQuantityWithoutReturn"
                AssignmentParams.Item("@param_PurchaseQuantityWithoutReturn") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like the quantity counterpart, this is not recomputed when PurchaseValue or
    ''' PurchaseReturnValue changes. It is assigned only here or by loading.
    ''' </summary>
    Public Property PurchaseValueWithoutReturn() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseValueWithoutReturn)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseValueWithoutReturn")) Then
                    Throw (New ExpressionFoundException("PurchaseValueWithoutReturn"))
                End If
                m_PurchaseValueWithoutReturn = Value
                DirtyFields.Item("PurchaseValueWithoutReturn") = "PurchaseValueWithoutReturn"
                AssignmentParams.Item("@param_PurchaseValueWithoutReturn") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored separately from PurchaseVAT and PurchaseReturnVAT. Nothing here keeps the three
    ''' consistent.
    ''' </summary>
    Public Property PurchaseVATWithoutReturn() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseVATWithoutReturn)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseVATWithoutReturn")) Then
                    Throw (New ExpressionFoundException("PurchaseVATWithoutReturn"))
                End If
                m_PurchaseVATWithoutReturn = Value
                DirtyFields.Item("PurchaseVATWithoutReturn") = "PurchaseVATWithoutReturn"
                AssignmentParams.Item("@param_PurchaseVATWithoutReturn") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting SaleQuantity to 30 marks "SaleQuantity" dirty and binds 30.
    ''' SaleQuantityWithoutReturn and StockInHand stay unchanged.
    ''' </summary>
    Public Property SaleQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleQuantity")) Then
                    Throw (New ExpressionFoundException("SaleQuantity"))
                End If
                m_SaleQuantity = Value
                DirtyFields.Item("SaleQuantity") = "SaleQuantity"
                AssignmentParams.Item("@param_SaleQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check against SaleQuantity. A sale value with zero quantity is accepted.
    ''' </summary>
    Public Property SaleValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleValue")) Then
                    Throw (New ExpressionFoundException("SaleValue"))
                End If
                m_SaleValue = Value
                DirtyFields.Item("SaleValue") = "SaleValue"
                AssignmentParams.Item("@param_SaleValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting SaleVAT to 0 still counts as an assignment. The field is marked dirty and 0 is
    ''' bound, so "zero" is not treated as "unset".
    ''' </summary>
    Public Property SaleVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleVAT")) Then
                    Throw (New ExpressionFoundException("SaleVAT"))
                End If
                m_SaleVAT = Value
                DirtyFields.Item("SaleVAT") = "SaleVAT"
                AssignmentParams.Item("@param_SaleVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of SaleQuantity. Setting it does not alter the net figure held in
    ''' SaleQuantityWithoutReturn.
    ''' </summary>
    Public Property SaleReturnQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleReturnQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleReturnQuantity")) Then
                    Throw (New ExpressionFoundException("SaleReturnQuantity"))
                End If
                m_SaleReturnQuantity = Value
                DirtyFields.Item("SaleReturnQuantity") = "SaleReturnQuantity"
                AssignmentParams.Item("@param_SaleReturnQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts any Double, including negative values. Nothing here ties it to SaleValue.
    ''' </summary>
    Public Property SaleReturnValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleReturnValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleReturnValue")) Then
                    Throw (New ExpressionFoundException("SaleReturnValue"))
                End If
                m_SaleReturnValue = Value
                DirtyFields.Item("SaleReturnValue") = "SaleReturnValue"
                AssignmentParams.Item("@param_SaleReturnValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read while IsAffected is False, this returns the last loaded or assigned figure. If the
    ''' column was NULL on every load so far and nothing was assigned, that figure is 0.0.
    ''' </summary>
    Public Property SaleReturnVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleReturnVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleReturnVAT")) Then
                    Throw (New ExpressionFoundException("SaleReturnVAT"))
                End If
                m_SaleReturnVAT = Value
                DirtyFields.Item("SaleReturnVAT") = "SaleReturnVAT"
                AssignmentParams.Item("@param_SaleReturnVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not derived here. If SaleQuantity is 50 and SaleReturnQuantity is 5, this member still holds
    ''' only what was assigned or loaded.
    ''' </summary>
    Public Property SaleQuantityWithoutReturn() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleQuantityWithoutReturn)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleQuantityWithoutReturn")) Then
                    Throw (New ExpressionFoundException("SaleQuantityWithoutReturn"))
                End If
                m_SaleQuantityWithoutReturn = Value
                DirtyFields.Item("SaleQuantityWithoutReturn") = "SaleQuantityWithoutReturn"
                AssignmentParams.Item("@param_SaleQuantityWithoutReturn") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigned only through this property or by loading. Changing SaleValue or SaleReturnValue
    ''' leaves it as it was.
    ''' </summary>
    Public Property SaleValueWithoutReturn() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleValueWithoutReturn)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleValueWithoutReturn")) Then
                    Throw (New ExpressionFoundException("SaleValueWithoutReturn"))
                End If
                m_SaleValueWithoutReturn = Value
                DirtyFields.Item("SaleValueWithoutReturn") = "SaleValueWithoutReturn"
                AssignmentParams.Item("@param_SaleValueWithoutReturn") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from SaleVAT and SaleReturnVAT. The three are never reconciled in this class.
    ''' </summary>
    Public Property SaleVATWithoutReturn() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SaleVATWithoutReturn)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleVATWithoutReturn")) Then
                    Throw (New ExpressionFoundException("SaleVATWithoutReturn"))
                End If
                m_SaleVATWithoutReturn = Value
                DirtyFields.Item("SaleVATWithoutReturn") = "SaleVATWithoutReturn"
                AssignmentParams.Item("@param_SaleVATWithoutReturn") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Double is accepted, so a negative adjustment such as -4 is stored and bound as -4.
    ''' </summary>
    Public Property AdjustmentQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_AdjustmentQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AdjustmentQuantity")) Then
                    Throw (New ExpressionFoundException("AdjustmentQuantity"))
                End If
                m_AdjustmentQuantity = Value
                DirtyFields.Item("AdjustmentQuantity") = "AdjustmentQuantity"
                AssignmentParams.Item("@param_AdjustmentQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property AdjustmentValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_AdjustmentValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AdjustmentValue")) Then
                    Throw (New ExpressionFoundException("AdjustmentValue"))
                End If
                m_AdjustmentValue = Value
                DirtyFields.Item("AdjustmentValue") = "AdjustmentValue"
                AssignmentParams.Item("@param_AdjustmentValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A separate member from AdjustmentValue, and not recalculated when that changes.
    ''' </summary>
    Public Property AdjustmentVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_AdjustmentVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AdjustmentVAT")) Then
                    Throw (New ExpressionFoundException("AdjustmentVAT"))
                End If
                ' Assigning 2.1 records 2.1 here and under "@param_AdjustmentVAT". AdjustmentValue
                ' is not consulted, so a VAT beside a zero value is accepted.
                m_AdjustmentVAT = Value
                DirtyFields.Item("AdjustmentVAT") = "AdjustmentVAT"
                AssignmentParams.Item("@param_AdjustmentVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting TemporaryStock does not change StockInHand or TemporaryStockValue. Each is recorded
    ''' on its own.
    ''' </summary>
    Public Property TemporaryStock() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TemporaryStock)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TemporaryStock")) Then
                    Throw (New ExpressionFoundException("TemporaryStock"))
                End If
                m_TemporaryStock = Value
                DirtyFields.Item("TemporaryStock") = "TemporaryStock"
                AssignmentParams.Item("@param_TemporaryStock") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property TransferInQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TransferInQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransferInQuantity")) Then
                    Throw (New ExpressionFoundException("TransferInQuantity"))
                End If
                m_TransferInQuantity = Value
                DirtyFields.Item("TransferInQuantity") = "TransferInQuantity"
                AssignmentParams.Item("@param_TransferInQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, and not checked against TransferInQuantity.
    ''' </summary>
    Public Property TransferInValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TransferInValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransferInValue")) Then
                    Throw (New ExpressionFoundException("TransferInValue"))
                End If
                m_TransferInValue = Value
                DirtyFields.Item("TransferInValue") = "TransferInValue"
                AssignmentParams.Item("@param_TransferInValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of TransferInValue. It is dirty-marked under its own column name only.
    ''' </summary>
    Public Property TransferInVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TransferInVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransferInVAT")) Then
                    Throw (New ExpressionFoundException("TransferInVAT"))
                End If
                m_TransferInVAT = Value
                DirtyFields.Item("TransferInVAT") = "TransferInVAT"
                AssignmentParams.Item("@param_TransferInVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Double is accepted. Setting TransferOutQuantity does not reduce StockInHand in this
    ''' class.
    ''' </summary>
    Public Property TransferOutQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TransferOutQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransferOutQuantity")) Then
                    Throw (New ExpressionFoundException("TransferOutQuantity"))
                End If
                ' Setting 25 stores 25 even when StockInHand holds 10. The class compares the two
                ' nowhere.
                m_TransferOutQuantity = Value
                DirtyFields.Item("TransferOutQuantity") = "TransferOutQuantity"
                AssignmentParams.Item("@param_TransferOutQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not checked against TransferOutQuantity or StockValueAtCostPrice. It is assigned only here
    ''' or by loading.
    ''' </summary>
    Public Property TransferOutValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TransferOutValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransferOutValue")) Then
                    Throw (New ExpressionFoundException("TransferOutValue"))
                End If
                m_TransferOutValue = Value
                DirtyFields.Item("TransferOutValue") = "TransferOutValue"
                AssignmentParams.Item("@param_TransferOutValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No rate or base is held beside this member. The number stored is whatever the caller passes,
    ''' for example 9 on a TransferOutValue of 50, and no step compares the two.
    ''' </summary>
    Public Property TransferOutVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TransferOutVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransferOutVAT")) Then
                    Throw (New ExpressionFoundException("TransferOutVAT"))
                End If
                m_TransferOutVAT = Value
                DirtyFields.Item("TransferOutVAT") = "TransferOutVAT"
                AssignmentParams.Item("@param_TransferOutVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from OpeningDiscountStock, DiscountStockPurchase and DiscountStockSales. Setting
    ''' one leaves the others untouched.
    ''' </summary>
    Public Property DiscountStock() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DiscountStock)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DiscountStock")) Then
                    ' The name passed is "DiscountStock", so an error handler that maps it back to
                    ' a property finds DiscountStock, not one of the three other discount members.
                    Throw (New ExpressionFoundException("DiscountStock"))
                End If
                m_DiscountStock = Value
                DirtyFields.Item("DiscountStock") = "DiscountStock"
                AssignmentParams.Item("@param_DiscountStock") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The quantity alone. Setting 6 marks "SalesDCIssuedQuantity" dirty and binds 6, with no
    ''' effect on the DCIssued members.
    ''' </summary>
    Public Property SalesDCIssuedQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SalesDCIssuedQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalesDCIssuedQuantity")) Then
                    Throw (New ExpressionFoundException("SalesDCIssuedQuantity"))
                End If
                m_SalesDCIssuedQuantity = Value
                DirtyFields.Item("SalesDCIssuedQuantity") = "SalesDCIssuedQuantity"
                AssignmentParams.Item("@param_SalesDCIssuedQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of SalesDCIssuedQuantity. Zero is a real assignment and is bound like
    ''' any other value.
    ''' </summary>
    Public Property SalesDCIssuedValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SalesDCIssuedValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalesDCIssuedValue")) Then
                    Throw (New ExpressionFoundException("SalesDCIssuedValue"))
                End If
                m_SalesDCIssuedValue = Value
                DirtyFields.Item("SalesDCIssuedValue") = "SalesDCIssuedValue"
                AssignmentParams.Item("@param_SalesDCIssuedValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from SalesDCIssuedValue, and never derived from it here.
    ''' </summary>
    Public Property SalesDCIssuedVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SalesDCIssuedVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalesDCIssuedVAT")) Then
                    Throw (New ExpressionFoundException("SalesDCIssuedVAT"))
                End If
                m_SalesDCIssuedVAT = Value
                DirtyFields.Item("SalesDCIssuedVAT") = "SalesDCIssuedVAT"
                AssignmentParams.Item("@param_SalesDCIssuedVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of SalesDCIssuedQuantity. Nothing here nets the two against each other.
    ''' </summary>
    Public Property SalesDCReceivedQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SalesDCReceivedQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalesDCReceivedQuantity")) Then
                    Throw (New ExpressionFoundException("SalesDCReceivedQuantity"))
                End If
                m_SalesDCReceivedQuantity = Value
                DirtyFields.Item("SalesDCReceivedQuantity") = "SalesDCReceivedQuantity"
                AssignmentParams.Item("@param_SalesDCReceivedQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property SalesDCReceivedValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SalesDCReceivedValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalesDCReceivedValue")) Then
                    Throw (New ExpressionFoundException("SalesDCReceivedValue"))
                End If
                m_SalesDCReceivedValue = Value
                DirtyFields.Item("SalesDCReceivedValue") = "SalesDCReceivedValue"
                AssignmentParams.Item("@param_SalesDCReceivedValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept apart from SalesDCReceivedValue. Changing either does not touch the other.
    ''' </summary>
    Public Property SalesDCReceivedVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SalesDCReceivedVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalesDCReceivedVAT")) Then
                    Throw (New ExpressionFoundException("SalesDCReceivedVAT"))
                End If
                m_SalesDCReceivedVAT = Value
                DirtyFields.Item("SalesDCReceivedVAT") = "SalesDCReceivedVAT"
                AssignmentParams.Item("@param_SalesDCReceivedVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A different member from SalesDCIssuedQuantity, with its own column, DirtyFields key and
    ''' parameter name.
    ''' </summary>
    Public Property DCIssuedQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DCIssuedQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DCIssuedQuantity")) Then
                    Throw (New ExpressionFoundException("DCIssuedQuantity"))
                End If
                m_DCIssuedQuantity = Value
                DirtyFields.Item("DCIssuedQuantity") = "DCIssuedQuantity"
                AssignmentParams.Item("@param_DCIssuedQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property DCIssuedValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DCIssuedValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DCIssuedValue")) Then
                    Throw (New ExpressionFoundException("DCIssuedValue"))
                End If
                m_DCIssuedValue = Value
                DirtyFields.Item("DCIssuedValue") = "DCIssuedValue"
                AssignmentParams.Item("@param_DCIssuedValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from DCIssuedValue. No VAT figure in this class is calculated from a value figure.
    ''' </summary>
    Public Property DCIssuedVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DCIssuedVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DCIssuedVAT")) Then
                    Throw (New ExpressionFoundException("DCIssuedVAT"))
                End If
                m_DCIssuedVAT = Value
                DirtyFields.Item("DCIssuedVAT") = "DCIssuedVAT"
                AssignmentParams.Item("@param_DCIssuedVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of DCIssuedQuantity. Both may be set to any Double, including negatives.
    ''' </summary>
    Public Property DCReceivedQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DCReceivedQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DCReceivedQuantity")) Then
                    Throw (New ExpressionFoundException("DCReceivedQuantity"))
                End If
                m_DCReceivedQuantity = Value
                DirtyFields.Item("DCReceivedQuantity") = "DCReceivedQuantity"
                AssignmentParams.Item("@param_DCReceivedQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigned only here or by loading. No check ties it to DCReceivedQuantity.
    ''' </summary>
    Public Property DCReceivedValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DCReceivedValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DCReceivedValue")) Then
                    Throw (New ExpressionFoundException("DCReceivedValue"))
                End If
                m_DCReceivedValue = Value
                DirtyFields.Item("DCReceivedValue") = "DCReceivedValue"
                AssignmentParams.Item("@param_DCReceivedValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored and tracked separately from DCReceivedValue.
    ''' </summary>
    Public Property DCReceivedVAT() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DCReceivedVAT)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DCReceivedVAT")) Then
                    Throw (New ExpressionFoundException("DCReceivedVAT"))
                End If
                m_DCReceivedVAT = Value
                DirtyFields.Item("DCReceivedVAT") = "DCReceivedVAT"
                AssignmentParams.Item("@param_DCReceivedVAT") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from TemporaryStock. Setting one leaves the other's value and dirty state
    ''' unchanged.
    ''' </summary>
    Public Property DCTemporaryStock() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DCTemporaryStock)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DCTemporaryStock")) Then
                    Throw (New ExpressionFoundException("DCTemporaryStock"))
                End If
                m_DCTemporaryStock = Value
                DirtyFields.Item("DCTemporaryStock") = "DCTemporaryStock"
                AssignmentParams.Item("@param_DCTemporaryStock") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer count, so only whole numbers fit. A negative count is accepted, since there is no
    ''' range check.
    ''' </summary>
    Public Property PendingPOCount() As Integer
        Get
            If Not (IsAffected) Then
                ' The Integer is returned as is. Comparing it with PendingPOQuantity, a Double,
                ' widens it, so a count of 2 compares as 2.0.
                Return (m_PendingPOCount)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PendingPOCount")) Then
                    Throw (New ExpressionFoundException("PendingPOCount"))
                End If
                m_PendingPOCount = Value
                DirtyFields.Item("PendingPOCount") = "PendingPOCount"
                ' The entry keeps the Integer type of Value, unlike the Double entries that most
                ' setters produce.
                AssignmentParams.Item("@param_PendingPOCount") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double, unlike PendingPOCount. A count of 2 with a quantity of 37.5 is stored as given,
    ''' with no check between them.
    ''' </summary>
    Public Property PendingPOQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PendingPOQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PendingPOQuantity")) Then
                    Throw (New ExpressionFoundException("PendingPOQuantity"))
                End If
                m_PendingPOQuantity = Value
                DirtyFields.Item("PendingPOQuantity") = "PendingPOQuantity"
                AssignmentParams.Item("@param_PendingPOQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the default Date until assigned or loaded from a non-NULL column. Assigning a date
    ''' marks it dirty even when the value is unchanged.
    ''' </summary>
    Public Property LastBillDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastBillDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastBillDate")) Then
                    Throw (New ExpressionFoundException("LastBillDate"))
                End If
                ' A caller passing a Date with a time part, such as 14:30 on some day, has that
                ' time stored here and recorded in the parameter entry as well.
                m_LastBillDate = Value
                DirtyFields.Item("LastBillDate") = "LastBillDate"
                AssignmentParams.Item("@param_LastBillDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts Nothing and the empty string alike and binds either as given. Nothing here checks it
    ''' against LastBillDate.
    ''' </summary>
    Public Property LastBillNumber() As String
        Get
            If Not (IsAffected) Then
                ' Can return Nothing when no non-NULL LastBillNumber has been loaded or set. In
                ' VB, Nothing = "" is True, but calling a String method such as Trim on Nothing
                ' raises NullReferenceException.
                Return (m_LastBillNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastBillNumber")) Then
                    Throw (New ExpressionFoundException("LastBillNumber"))
                End If
                ' .NET strings are immutable, so the caller cannot change the stored text
                ' afterwards through its own reference.
                m_LastBillNumber = Value
                DirtyFields.Item("LastBillNumber") = "LastBillNumber"
                ' When Value is Nothing, the key is still written with Nothing as its value, so
                ' the parameter entry is present rather than absent.
                AssignmentParams.Item("@param_LastBillNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of LastSalesReturnNumber. Setting the date alone leaves the number as it was.
    ''' </summary>
    Public Property LastSalesReturnDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastSalesReturnDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastSalesReturnDate")) Then
                    Throw (New ExpressionFoundException("LastSalesReturnDate"))
                End If
                ' Assigning a date earlier than the one already held is accepted. Nothing here
                ' keeps the last-return date moving forward, so setting an older date replaces a
                ' newer one.
                m_LastSalesReturnDate = Value
                DirtyFields.Item("LastSalesReturnDate") = "LastSalesReturnDate"
                AssignmentParams.Item("@param_LastSalesReturnDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no trimming or length check. A trailing space is kept and bound.
    ''' </summary>
    Public Property LastSalesReturnNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastSalesReturnNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastSalesReturnNumber")) Then
                    Throw (New ExpressionFoundException("LastSalesReturnNumber"))
                End If
                m_LastSalesReturnNumber = Value
                DirtyFields.Item("LastSalesReturnNumber") = "LastSalesReturnNumber"
                AssignmentParams.Item("@param_LastSalesReturnNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date member with its own column. Setting it does not change LastGRNNumber.
    ''' </summary>
    Public Property LastGRNDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastGRNDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastGRNDate")) Then
                    Throw (New ExpressionFoundException("LastGRNDate"))
                End If
                ' A Date assigned here is stored as is. Even Date.MinValue is accepted and marks
                ' the field dirty like any other value.
                m_LastGRNDate = Value
                DirtyFields.Item("LastGRNDate") = "LastGRNDate"
                AssignmentParams.Item("@param_LastGRNDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts any String, including Nothing. Loading a NULL column leaves the previous value in
    ''' place.
    ''' </summary>
    Public Property LastGRNNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastGRNNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastGRNNumber")) Then
                    Throw (New ExpressionFoundException("LastGRNNumber"))
                End If
                m_LastGRNNumber = Value
                DirtyFields.Item("LastGRNNumber") = "LastGRNNumber"
                AssignmentParams.Item("@param_LastGRNNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from LastPurchaseReturnNumber. The pair is not kept in step by this class.
    ''' </summary>
    Public Property LastPurchaseReturnDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastPurchaseReturnDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastPurchaseReturnDate")) Then
                    Throw (New ExpressionFoundException("LastPurchaseReturnDate"))
                End If
                m_LastPurchaseReturnDate = Value
                DirtyFields.Item("LastPurchaseReturnDate") = "LastPurchaseReturnDate"
                AssignmentParams.Item("@param_LastPurchaseReturnDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing stores Nothing and still marks the field dirty, while assigning an empty
    ''' string stores that string. The member and AssignmentParams keep the two apart, even though
    ''' VB's = operator treats them as equal.
    ''' </summary>
    Public Property LastPurchaseReturnNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastPurchaseReturnNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastPurchaseReturnNumber")) Then
                    Throw (New ExpressionFoundException("LastPurchaseReturnNumber"))
                End If
                m_LastPurchaseReturnNumber = Value
                DirtyFields.Item("LastPurchaseReturnNumber") = "LastPurchaseReturnNumber"
                AssignmentParams.Item("@param_LastPurchaseReturnNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of LastAdjustmentNumber, LastAdjustmentQuantity and LastStockAdjUser. Each is
    ''' assigned separately.
    ''' </summary>
    Public Property LastAdjustmentDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastAdjustmentDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastAdjustmentDate")) Then
                    Throw (New ExpressionFoundException("LastAdjustmentDate"))
                End If
                m_LastAdjustmentDate = Value
                DirtyFields.Item("LastAdjustmentDate") = "LastAdjustmentDate"
                AssignmentParams.Item("@param_LastAdjustmentDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Changing it does not touch LastAdjustmentDate.
    ''' </summary>
    Public Property LastAdjustmentNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastAdjustmentNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastAdjustmentNumber")) Then
                    Throw (New ExpressionFoundException("LastAdjustmentNumber"))
                End If
                m_LastAdjustmentNumber = Value
                DirtyFields.Item("LastAdjustmentNumber") = "LastAdjustmentNumber"
                AssignmentParams.Item("@param_LastAdjustmentNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date member. No comparison with MonthOfStatistics is made, so a date outside that month is
    ''' accepted.
    ''' </summary>
    Public Property LastTransferInDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastTransferInDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastTransferInDate")) Then
                    Throw (New ExpressionFoundException("LastTransferInDate"))
                End If
                m_LastTransferInDate = Value
                DirtyFields.Item("LastTransferInDate") = "LastTransferInDate"
                AssignmentParams.Item("@param_LastTransferInDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property LastTransferInNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastTransferInNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastTransferInNumber")) Then
                    Throw (New ExpressionFoundException("LastTransferInNumber"))
                End If
                m_LastTransferInNumber = Value
                DirtyFields.Item("LastTransferInNumber") = "LastTransferInNumber"
                AssignmentParams.Item("@param_LastTransferInNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of LastTransferOutNumber. Setting one leaves the other's dirty state unchanged.
    ''' </summary>
    Public Property LastTransferOutDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastTransferOutDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastTransferOutDate")) Then
                    Throw (New ExpressionFoundException("LastTransferOutDate"))
                End If
                m_LastTransferOutDate = Value
                DirtyFields.Item("LastTransferOutDate") = "LastTransferOutDate"
                AssignmentParams.Item("@param_LastTransferOutDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Nothing here enforces a format for the number.
    ''' </summary>
    Public Property LastTransferOutNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastTransferOutNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastTransferOutNumber")) Then
                    Throw (New ExpressionFoundException("LastTransferOutNumber"))
                End If
                m_LastTransferOutNumber = Value
                DirtyFields.Item("LastTransferOutNumber") = "LastTransferOutNumber"
                AssignmentParams.Item("@param_LastTransferOutNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date member, separate from LastSalesDCIssuedDate even though both record issue dates.
    ''' </summary>
    Public Property LastDCIssuedDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastDCIssuedDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastDCIssuedDate")) Then
                    Throw (New ExpressionFoundException("LastDCIssuedDate"))
                End If
                m_LastDCIssuedDate = Value
                DirtyFields.Item("LastDCIssuedDate") = "LastDCIssuedDate"
                AssignmentParams.Item("@param_LastDCIssuedDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Distinct from LastSalesDCIssuedNumber, with its own column and parameter.
    ''' </summary>
    Public Property LastDCIssuedNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastDCIssuedNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastDCIssuedNumber")) Then
                    Throw (New ExpressionFoundException("LastDCIssuedNumber"))
                End If
                m_LastDCIssuedNumber = Value
                DirtyFields.Item("LastDCIssuedNumber") = "LastDCIssuedNumber"
                AssignmentParams.Item("@param_LastDCIssuedNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from LastSalesDCReceivedDate. Each maps to its own column.
    ''' </summary>
    Public Property LastDCReceivedDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastDCReceivedDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastDCReceivedDate")) Then
                    Throw (New ExpressionFoundException("LastDCReceivedDate"))
                End If
                m_LastDCReceivedDate = Value
                DirtyFields.Item("LastDCReceivedDate") = "LastDCReceivedDate"
                AssignmentParams.Item("@param_LastDCReceivedDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A NULL column on load keeps the previous number. After loading a row with a date but no
    ''' number, LastDCReceivedDate can be newer than the number beside it.
    ''' </summary>
    Public Property LastDCReceivedNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastDCReceivedNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastDCReceivedNumber")) Then
                    Throw (New ExpressionFoundException("LastDCReceivedNumber"))
                End If
                m_LastDCReceivedNumber = Value
                DirtyFields.Item("LastDCReceivedNumber") = "LastDCReceivedNumber"
                AssignmentParams.Item("@param_LastDCReceivedNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of LastPONumber and LastPoQty. Nothing here updates them together.
    ''' </summary>
    Public Property LastPODate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastPODate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastPODate")) Then
                    Throw (New ExpressionFoundException("LastPODate"))
                End If
                m_LastPODate = Value
                DirtyFields.Item("LastPODate") = "LastPODate"
                AssignmentParams.Item("@param_LastPODate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any String, including Nothing, is accepted and bound.
    ''' </summary>
    Public Property LastPONumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastPONumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastPONumber")) Then
                    Throw (New ExpressionFoundException("LastPONumber"))
                End If
                m_LastPONumber = Value
                DirtyFields.Item("LastPONumber") = "LastPONumber"
                AssignmentParams.Item("@param_LastPONumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from PurchaseReplacementQty and from the two replacement value members.
    ''' </summary>
    Public Property ReplacementQty() As Double
        Get
            If Not (IsAffected) Then
                Return (m_ReplacementQty)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ReplacementQty")) Then
                    Throw (New ExpressionFoundException("ReplacementQty"))
                End If
                m_ReplacementQty = Value
                DirtyFields.Item("ReplacementQty") = "ReplacementQty"
                AssignmentParams.Item("@param_ReplacementQty") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not recomputed from the purchase, sale, transfer or adjustment members. With an opening of
    ''' 100 and sales of 30, it still holds only what was last set or loaded.
    ''' </summary>
    Public Property StockInHand() As Double
        Get
            If Not (IsAffected) Then
                Return (m_StockInHand)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StockInHand")) Then
                    Throw (New ExpressionFoundException("StockInHand"))
                End If
                ' With StockInHand at 100 from a load, setting 70 changes the member to 70 and
                ' records 70. Setting SaleQuantity to 30 beforehand would not have moved it.
                m_StockInHand = Value
                DirtyFields.Item("StockInHand") = "StockInHand"
                AssignmentParams.Item("@param_StockInHand") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored independently of StockInHand. A value of 0 with stock present is accepted.
    ''' </summary>
    Public Property StockValueAtCostPrice() As Double
        Get
            If Not (IsAffected) Then
                Return (m_StockValueAtCostPrice)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StockValueAtCostPrice")) Then
                    Throw (New ExpressionFoundException("StockValueAtCostPrice"))
                End If
                m_StockValueAtCostPrice = Value
                DirtyFields.Item("StockValueAtCostPrice") = "StockValueAtCostPrice"
                AssignmentParams.Item("@param_StockValueAtCostPrice") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from StockValueAtCostPrice, and not derived from it.
    ''' </summary>
    Public Property StockVATAtCostPrice() As Double
        Get
            If Not (IsAffected) Then
                Return (m_StockVATAtCostPrice)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StockVATAtCostPrice")) Then
                    Throw (New ExpressionFoundException("StockVATAtCostPrice"))
                End If
                m_StockVATAtCostPrice = Value
                DirtyFields.Item("StockVATAtCostPrice") = "StockVATAtCostPrice"
                AssignmentParams.Item("@param_StockVATAtCostPrice") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property StockValueAtSalePrice() As Double
        Get
            If Not (IsAffected) Then
                Return (m_StockValueAtSalePrice)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StockValueAtSalePrice")) Then
                    Throw (New ExpressionFoundException("StockValueAtSalePrice"))
                End If
                m_StockValueAtSalePrice = Value
                DirtyFields.Item("StockValueAtSalePrice") = "StockValueAtSalePrice"
                AssignmentParams.Item("@param_StockValueAtSalePrice") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. No relation to StockValueAtSalePrice is enforced.
    ''' </summary>
    Public Property StockVATAtSalePrice() As Double
        Get
            If Not (IsAffected) Then
                Return (m_StockVATAtSalePrice)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StockVATAtSalePrice")) Then
                    Throw (New ExpressionFoundException("StockVATAtSalePrice"))
                End If
                m_StockVATAtSalePrice = Value
                DirtyFields.Item("StockVATAtSalePrice") = "StockVATAtSalePrice"
                AssignmentParams.Item("@param_StockVATAtSalePrice") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from StockValueAtCostPrice. The two price bases are tracked as different columns.
    ''' </summary>
    Public Property StockValueAtPurchasePrice() As Double
        Get
            If Not (IsAffected) Then
                Return (m_StockValueAtPurchasePrice)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StockValueAtPurchasePrice")) Then
                    Throw (New ExpressionFoundException("StockValueAtPurchasePrice"))
                End If
                m_StockValueAtPurchasePrice = Value
                DirtyFields.Item("StockValueAtPurchasePrice") = "StockValueAtPurchasePrice"
                AssignmentParams.Item("@param_StockValueAtPurchasePrice") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigned only through this property or by loading, with its own parameter name.
    ''' </summary>
    Public Property StockVATAtPurchasePrice() As Double
        Get
            If Not (IsAffected) Then
                Return (m_StockVATAtPurchasePrice)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StockVATAtPurchasePrice")) Then
                    Throw (New ExpressionFoundException("StockVATAtPurchasePrice"))
                End If
                m_StockVATAtPurchasePrice = Value
                DirtyFields.Item("StockVATAtPurchasePrice") = "StockVATAtPurchasePrice"
                AssignmentParams.Item("@param_StockVATAtPurchasePrice") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer count. Setting 3 binds 3, and SaleQuantity is not consulted.
    ''' </summary>
    Public Property SaleTransactionCount() As Integer
        Get
            If Not (IsAffected) Then
                Return (m_SaleTransactionCount)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SaleTransactionCount")) Then
                    Throw (New ExpressionFoundException("SaleTransactionCount"))
                End If
                m_SaleTransactionCount = Value
                DirtyFields.Item("SaleTransactionCount") = "SaleTransactionCount"
                AssignmentParams.Item("@param_SaleTransactionCount") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' An Integer count, independent of PurchaseQuantity. Negative values are accepted.
    ''' </summary>
    Public Property PurchaseTransactionCount() As Integer
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseTransactionCount)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseTransactionCount")) Then
                    Throw (New ExpressionFoundException("PurchaseTransactionCount"))
                End If
                m_PurchaseTransactionCount = Value
                DirtyFields.Item("PurchaseTransactionCount") = "PurchaseTransactionCount"
                AssignmentParams.Item("@param_PurchaseTransactionCount") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from OpeningStock and OpeningDiscountStock. Setting one does not touch the others.
    ''' </summary>
    Public Property OpeningFreeStock() As Double
        Get
            If Not (IsAffected) Then
                Return (m_OpeningFreeStock)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OpeningFreeStock")) Then
                    Throw (New ExpressionFoundException("OpeningFreeStock"))
                End If
                m_OpeningFreeStock = Value
                DirtyFields.Item("OpeningFreeStock") = "OpeningFreeStock"
                AssignmentParams.Item("@param_OpeningFreeStock") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. It does not increase FreeStockInHand in this class.
    ''' </summary>
    Public Property FreeStockReceivedOnPurchase() As Double
        Get
            If Not (IsAffected) Then
                Return (m_FreeStockReceivedOnPurchase)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FreeStockReceivedOnPurchase")) Then
                    Throw (New ExpressionFoundException("FreeStockReceivedOnPurchase"))
                End If
                m_FreeStockReceivedOnPurchase = Value
                DirtyFields.Item("FreeStockReceivedOnPurchase") = "FreeStockReceivedOnPurchase"
                AssignmentParams.Item("@param_FreeStockReceivedOnPurchase") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of FreeStockReceivedOnPurchase and FreeStockInHand. Each is assigned on its own.
    ''' </summary>
    Public Property FreeStockIssuedOnSale() As Double
        Get
            If Not (IsAffected) Then
                Return (m_FreeStockIssuedOnSale)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FreeStockIssuedOnSale")) Then
                    Throw (New ExpressionFoundException("FreeStockIssuedOnSale"))
                End If
                m_FreeStockIssuedOnSale = Value
                DirtyFields.Item("FreeStockIssuedOnSale") = "FreeStockIssuedOnSale"
                AssignmentParams.Item("@param_FreeStockIssuedOnSale") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not derived here. With an opening of 10, 5 received and 3 issued, it holds only what was
    ''' assigned or loaded, not 12.
    ''' </summary>
    Public Property FreeStockInHand() As Double
        Get
            If Not (IsAffected) Then
                Return (m_FreeStockInHand)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_FreeStockInHand")) Then
                    Throw (New ExpressionFoundException("FreeStockInHand"))
                End If
                m_FreeStockInHand = Value
                DirtyFields.Item("FreeStockInHand") = "FreeStockInHand"
                AssignmentParams.Item("@param_FreeStockInHand") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from IssuedQuantity, with its own column and parameter name.
    ''' </summary>
    Public Property StockIssued() As Double
        Get
            If Not (IsAffected) Then
                Return (m_StockIssued)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_StockIssued")) Then
                    Throw (New ExpressionFoundException("StockIssued"))
                End If
                m_StockIssued = Value
                DirtyFields.Item("StockIssued") = "StockIssued"
                AssignmentParams.Item("@param_StockIssued") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Distinct from ReceiptQuantity and ReceiptValue. The column name is simply "Receipt".
    ''' </summary>
    Public Property Receipt() As Double
        Get
            If Not (IsAffected) Then
                Return (m_Receipt)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Receipt")) Then
                    Throw (New ExpressionFoundException("Receipt"))
                End If
                m_Receipt = Value
                DirtyFields.Item("Receipt") = "Receipt"
                AssignmentParams.Item("@param_Receipt") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date member, independent of LastSalesDCReceivedNumber.
    ''' </summary>
    Public Property LastSalesDCReceivedDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastSalesDCReceivedDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastSalesDCReceivedDate")) Then
                    Throw (New ExpressionFoundException("LastSalesDCReceivedDate"))
                End If
                m_LastSalesDCReceivedDate = Value
                DirtyFields.Item("LastSalesDCReceivedDate") = "LastSalesDCReceivedDate"
                AssignmentParams.Item("@param_LastSalesDCReceivedDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Distinct from LastDCReceivedNumber. Setting one never changes the other's member or dirty
    ''' mark, so both numbers must be assigned when both have changed.
    ''' </summary>
    Public Property LastSalesDCReceivedNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastSalesDCReceivedNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastSalesDCReceivedNumber")) Then
                    Throw (New ExpressionFoundException("LastSalesDCReceivedNumber"))
                End If
                m_LastSalesDCReceivedNumber = Value
                DirtyFields.Item("LastSalesDCReceivedNumber") = "LastSalesDCReceivedNumber"
                AssignmentParams.Item("@param_LastSalesDCReceivedNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from LastDCIssuedDate, with its own column.
    ''' </summary>
    Public Property LastSalesDCIssuedDate() As Date
        Get
            If Not (IsAffected) Then
                Return (m_LastSalesDCIssuedDate)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastSalesDCIssuedDate")) Then
                    Throw (New ExpressionFoundException("LastSalesDCIssuedDate"))
                End If
                m_LastSalesDCIssuedDate = Value
                DirtyFields.Item("LastSalesDCIssuedDate") = "LastSalesDCIssuedDate"
                AssignmentParams.Item("@param_LastSalesDCIssuedDate") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, and not kept in step with LastSalesDCIssuedDate.
    ''' </summary>
    Public Property LastSalesDCIssuedNumber() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastSalesDCIssuedNumber)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastSalesDCIssuedNumber")) Then
                    Throw (New ExpressionFoundException("LastSalesDCIssuedNumber"))
                End If
                m_LastSalesDCIssuedNumber = Value
                DirtyFields.Item("LastSalesDCIssuedNumber") = "LastSalesDCIssuedNumber"
                AssignmentParams.Item("@param_LastSalesDCIssuedNumber") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of DiscountStock, DiscountStockPurchase and DiscountStockSales.
    ''' </summary>
    Public Property OpeningDiscountStock() As Double
        Get
            If Not (IsAffected) Then
                Return (m_OpeningDiscountStock)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OpeningDiscountStock")) Then
                    Throw (New ExpressionFoundException("OpeningDiscountStock"))
                End If
                m_OpeningDiscountStock = Value
                DirtyFields.Item("OpeningDiscountStock") = "OpeningDiscountStock"
                AssignmentParams.Item("@param_OpeningDiscountStock") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigning 12 marks only "DiscountStockPurchase". OpeningDiscountStock, DiscountStock and
    ''' DiscountStockSales keep their values and their DirtyFields state.
    ''' </summary>
    Public Property DiscountStockPurchase() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DiscountStockPurchase)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DiscountStockPurchase")) Then
                    Throw (New ExpressionFoundException("DiscountStockPurchase"))
                End If
                m_DiscountStockPurchase = Value
                DirtyFields.Item("DiscountStockPurchase") = "DiscountStockPurchase"
                AssignmentParams.Item("@param_DiscountStockPurchase") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. It does not reduce DiscountStock in this class.
    ''' </summary>
    Public Property DiscountStockSales() As Double
        Get
            If Not (IsAffected) Then
                Return (m_DiscountStockSales)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DiscountStockSales")) Then
                    Throw (New ExpressionFoundException("DiscountStockSales"))
                End If
                m_DiscountStockSales = Value
                DirtyFields.Item("DiscountStockSales") = "DiscountStockSales"
                AssignmentParams.Item("@param_DiscountStockSales") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of VanStockIssued. Both accept any Double.
    ''' </summary>
    Public Property VanStockReceived() As Double
        Get
            If Not (IsAffected) Then
                Return (m_VanStockReceived)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_VanStockReceived")) Then
                    Throw (New ExpressionFoundException("VanStockReceived"))
                End If
                m_VanStockReceived = Value
                DirtyFields.Item("VanStockReceived") = "VanStockReceived"
                AssignmentParams.Item("@param_VanStockReceived") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from VanStockReceived and from StockIssued.
    ''' </summary>
    Public Property VanStockIssued() As Double
        Get
            If Not (IsAffected) Then
                Return (m_VanStockIssued)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_VanStockIssued")) Then
                    Throw (New ExpressionFoundException("VanStockIssued"))
                End If
                m_VanStockIssued = Value
                DirtyFields.Item("VanStockIssued") = "VanStockIssued"
                AssignmentParams.Item("@param_VanStockIssued") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Distinct from OpeningStockValue. The two opening valuations are separate columns.
    ''' </summary>
    Public Property OpeningStockValueAtPurchase() As Double
        Get
            If Not (IsAffected) Then
                Return (m_OpeningStockValueAtPurchase)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OpeningStockValueAtPurchase")) Then
                    Throw (New ExpressionFoundException("OpeningStockValueAtPurchase"))
                End If
                m_OpeningStockValueAtPurchase = Value
                DirtyFields.Item("OpeningStockValueAtPurchase") = "OpeningStockValueAtPurchase"
                AssignmentParams.Item("@param_OpeningStockValueAtPurchase") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from OpeningStockVAT, with its own column and parameter name.
    ''' </summary>
    Public Property OpeningStockVATAtPurchase() As Double
        Get
            If Not (IsAffected) Then
                Return (m_OpeningStockVATAtPurchase)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OpeningStockVATAtPurchase")) Then
                    Throw (New ExpressionFoundException("OpeningStockVATAtPurchase"))
                End If
                m_OpeningStockVATAtPurchase = Value
                DirtyFields.Item("OpeningStockVATAtPurchase") = "OpeningStockVATAtPurchase"
                AssignmentParams.Item("@param_OpeningStockVATAtPurchase") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not computed here from the sale or stock value members. It is assigned only through this
    ''' property or by loading.
    ''' </summary>
    Public Property CostOfSales() As Double
        Get
            If Not (IsAffected) Then
                Return (m_CostOfSales)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CostOfSales")) Then
                    Throw (New ExpressionFoundException("CostOfSales"))
                End If
                m_CostOfSales = Value
                DirtyFields.Item("CostOfSales") = "CostOfSales"
                AssignmentParams.Item("@param_CostOfSales") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, independent of TransferInQuantity and TransferOutQuantity.
    ''' </summary>
    Public Property PendingTransitQty() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PendingTransitQty)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PendingTransitQty")) Then
                    Throw (New ExpressionFoundException("PendingTransitQty"))
                End If
                m_PendingTransitQty = Value
                DirtyFields.Item("PendingTransitQty") = "PendingTransitQty"
                AssignmentParams.Item("@param_PendingTransitQty") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from TempDisStock and TemporaryStock. Each has its own column.
    ''' </summary>
    Public Property TempFreeStock() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TempFreeStock)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TempFreeStock")) Then
                    Throw (New ExpressionFoundException("TempFreeStock"))
                End If
                m_TempFreeStock = Value
                DirtyFields.Item("TempFreeStock") = "TempFreeStock"
                AssignmentParams.Item("@param_TempFreeStock") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The column name is "TempDisStock" exactly, and the DirtyFields key and parameter name use
    ''' that same spelling.
    ''' </summary>
    Public Property TempDisStock() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TempDisStock)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TempDisStock")) Then
                    Throw (New ExpressionFoundException("TempDisStock"))
                End If
                m_TempDisStock = Value
                DirtyFields.Item("TempDisStock") = "TempDisStock"
                AssignmentParams.Item("@param_TempDisStock") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of TemporaryStock. Setting a quantity does not revalue it.
    ''' </summary>
    Public Property TemporaryStockValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_TemporaryStockValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TemporaryStockValue")) Then
                    Throw (New ExpressionFoundException("TemporaryStockValue"))
                End If
                m_TemporaryStockValue = Value
                DirtyFields.Item("TemporaryStockValue") = "TemporaryStockValue"
                AssignmentParams.Item("@param_TemporaryStockValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double like the other Qty-named members, so 2.5 units is accepted and recorded as 2.5.
    ''' SaleQuantity is not raised by it.
    ''' </summary>
    Public Property InstituteSalesQty() As Double
        Get
            If Not (IsAffected) Then
                Return (m_InstituteSalesQty)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_InstituteSalesQty")) Then
                    Throw (New ExpressionFoundException("InstituteSalesQty"))
                End If
                m_InstituteSalesQty = Value
                DirtyFields.Item("InstituteSalesQty") = "InstituteSalesQty"
                AssignmentParams.Item("@param_InstituteSalesQty") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no check against InstituteSalesQty.
    ''' </summary>
    Public Property InstituteSalesValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_InstituteSalesValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_InstituteSalesValue")) Then
                    Throw (New ExpressionFoundException("InstituteSalesValue"))
                End If
                m_InstituteSalesValue = Value
                DirtyFields.Item("InstituteSalesValue") = "InstituteSalesValue"
                AssignmentParams.Item("@param_InstituteSalesValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Spelled Vat, not VAT, in the column name, the DirtyFields key and the parameter name alike.
    ''' All three must keep that spelling.
    ''' </summary>
    Public Property InstituteSalesVat() As Double
        Get
            If Not (IsAffected) Then
                Return (m_InstituteSalesVat)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_InstituteSalesVat")) Then
                    Throw (New ExpressionFoundException("InstituteSalesVat"))
                End If
                m_InstituteSalesVat = Value
                DirtyFields.Item("InstituteSalesVat") = "InstituteSalesVat"
                AssignmentParams.Item("@param_InstituteSalesVat") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of SaleQuantity and InstituteSalesQty. Each is assigned separately.
    ''' </summary>
    Public Property SubstockistSalesQty() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SubstockistSalesQty)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SubstockistSalesQty")) Then
                    Throw (New ExpressionFoundException("SubstockistSalesQty"))
                End If
                m_SubstockistSalesQty = Value
                DirtyFields.Item("SubstockistSalesQty") = "SubstockistSalesQty"
                AssignmentParams.Item("@param_SubstockistSalesQty") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    Public Property SubstockistSalesValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SubstockistSalesValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SubstockistSalesValue")) Then
                    Throw (New ExpressionFoundException("SubstockistSalesValue"))
                End If
                m_SubstockistSalesValue = Value
                DirtyFields.Item("SubstockistSalesValue") = "SubstockistSalesValue"
                AssignmentParams.Item("@param_SubstockistSalesValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Like InstituteSalesVat, uses the Vat spelling consistently in the column, key and parameter.
    ''' </summary>
    Public Property SubstockistSalesVat() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SubstockistSalesVat)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SubstockistSalesVat")) Then
                    Throw (New ExpressionFoundException("SubstockistSalesVat"))
                End If
                m_SubstockistSalesVat = Value
                DirtyFields.Item("SubstockistSalesVat") = "SubstockistSalesVat"
                AssignmentParams.Item("@param_SubstockistSalesVat") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Spelled Po, not PO, in every name it uses. It is independent of PendingPOQuantity and
    ''' LastPONumber.
    ''' </summary>
    Public Property LastPoQty() As Double
        Get
            If Not (IsAffected) Then
                Return (m_LastPoQty)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastPoQty")) Then
                    Throw (New ExpressionFoundException("LastPoQty"))
                End If
                m_LastPoQty = Value
                DirtyFields.Item("LastPoQty") = "LastPoQty"
                AssignmentParams.Item("@param_LastPoQty") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from PurchaseReplacementValue and from ReplacementQty.
    ''' </summary>
    Public Property SalesReplacementValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_SalesReplacementValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SalesReplacementValue")) Then
                    Throw (New ExpressionFoundException("SalesReplacementValue"))
                End If
                m_SalesReplacementValue = Value
                DirtyFields.Item("SalesReplacementValue") = "SalesReplacementValue"
                AssignmentParams.Item("@param_SalesReplacementValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given. Nothing here ties it to PurchaseReplacementQty.
    ''' </summary>
    Public Property PurchaseReplacementValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseReplacementValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseReplacementValue")) Then
                    Throw (New ExpressionFoundException("PurchaseReplacementValue"))
                End If
                m_PurchaseReplacementValue = Value
                DirtyFields.Item("PurchaseReplacementValue") = "PurchaseReplacementValue"
                AssignmentParams.Item("@param_PurchaseReplacementValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Distinct from AdjustmentQuantity. Setting 5 here leaves the running adjustment figure
    ''' unchanged.
    ''' </summary>
    Public Property LastAdjustmentQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_LastAdjustmentQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastAdjustmentQuantity")) Then
                    Throw (New ExpressionFoundException("LastAdjustmentQuantity"))
                End If
                m_LastAdjustmentQuantity = Value
                DirtyFields.Item("LastAdjustmentQuantity") = "LastAdjustmentQuantity"
                AssignmentParams.Item("@param_LastAdjustmentQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A String holding whatever the caller supplies. Nothing, empty and any length are accepted
    ''' and bound.
    ''' </summary>
    Public Property LastStockAdjUser() As String
        Get
            If Not (IsAffected) Then
                Return (m_LastStockAdjUser)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_LastStockAdjUser")) Then
                    Throw (New ExpressionFoundException("LastStockAdjUser"))
                End If
                m_LastStockAdjUser = Value
                DirtyFields.Item("LastStockAdjUser") = "LastStockAdjUser"
                AssignmentParams.Item("@param_LastStockAdjUser") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of ReplacementQty. Each maps to its own column.
    ''' </summary>
    Public Property PurchaseReplacementQty() As Double
        Get
            If Not (IsAffected) Then
                Return (m_PurchaseReplacementQty)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PurchaseReplacementQty")) Then
                    Throw (New ExpressionFoundException("PurchaseReplacementQty"))
                End If
                m_PurchaseReplacementQty = Value
                DirtyFields.Item("PurchaseReplacementQty") = "PurchaseReplacementQty"
                AssignmentParams.Item("@param_PurchaseReplacementQty") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Separate from StockIssued and VanStockIssued. Assigning 15 marks "IssuedQuantity" dirty and
    ''' records 15, and IssuedValue stays as it was.
    ''' </summary>
    Public Property IssuedQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_IssuedQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_IssuedQuantity")) Then
                    Throw (New ExpressionFoundException("IssuedQuantity"))
                End If
                m_IssuedQuantity = Value
                DirtyFields.Item("IssuedQuantity") = "IssuedQuantity"
                AssignmentParams.Item("@param_IssuedQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no check against IssuedQuantity.
    ''' </summary>
    Public Property IssuedValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_IssuedValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_IssuedValue")) Then
                    Throw (New ExpressionFoundException("IssuedValue"))
                End If
                m_IssuedValue = Value
                DirtyFields.Item("IssuedValue") = "IssuedValue"
                AssignmentParams.Item("@param_IssuedValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Distinct from Receipt. Both may hold different numbers at once.
    ''' </summary>
    Public Property ReceiptQuantity() As Double
        Get
            If Not (IsAffected) Then
                Return (m_ReceiptQuantity)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ReceiptQuantity")) Then
                    Throw (New ExpressionFoundException("ReceiptQuantity"))
                End If
                m_ReceiptQuantity = Value
                DirtyFields.Item("ReceiptQuantity") = "ReceiptQuantity"
                AssignmentParams.Item("@param_ReceiptQuantity") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigned only through this property or by loading. It is the last column read in
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property ReceiptValue() As Double
        Get
            If Not (IsAffected) Then
                Return (m_ReceiptValue)
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ReceiptValue")) Then
                    Throw (New ExpressionFoundException("ReceiptValue"))
                End If
                m_ReceiptValue = Value
                DirtyFields.Item("ReceiptValue") = "ReceiptValue"
                AssignmentParams.Item("@param_ReceiptValue") = Value
            Else
                Throw New NoCurrentProductTransException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Constructor without a condition. Transaction defaults to Nothing. Whatever MyBase.New does
    ''' runs before Table is assigned on the next line.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Connection and Transaction go to the base unchanged. This class checks neither of them
        ' before the call.
        MyBase.New(Connection, Transaction)
        ' Every derived type inherits this table name. The missing-column message in
        ' SetFieldValuesToFieldMembers reports it.
        Me.Table = "ProductTrans"
    End Sub

    ''' <summary>
    ''' Passes Condition, Transaction and IsLockRequired unchanged to the base. IsLockRequired
    ''' defaults to False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, _
        Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)
        ' This class does not read Condition or IsLockRequired itself. Only the base constructor
        ' receives and uses them.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set only after MyBase.New has returned.
        Me.Table = "ProductTrans"
    End Sub

    ''' <summary>
    ''' Copies one row from Reader into the backing members. It writes the m_ fields directly and
    ''' never goes through the properties. Loading therefore marks nothing in DirtyFields and adds
    ''' nothing to AssignmentParams. It also skips the IsAffected and ExpressionParams checks that
    ''' every setter makes.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Every column below is looked up by name, so the order of columns in the result set does
        ' not matter. The row must still carry all of them, because one missing column fails the
        ' whole load. Members copied before the failing column keep their new values, and the rest
        ' keep their old ones.
        Try
            ' A NULL column is skipped rather than mapped to zero, so the member keeps whatever it
            ' held before the call. On a fresh object that is 0, Nothing or the default Date. On
            ' an object loaded twice it is the earlier row's value. Each column is located twice,
            ' once for the NULL test and once for the read.
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("ProductCode")))) Then
                ' CType converts the boxed column value to Integer. If the column arrives as a
                ' non-integer number, a tie rounds to the even integer: 2.5 becomes 2 and 3.5
                ' becomes 4. A value outside the Integer range raises OverflowException, which the
                ' general catch below handles.
                m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
            End If
            ' On a fresh object a NULL month leaves Date.MinValue, which a caller can compare
            ' against to tell that no month was ever loaded.
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("MonthOfStatistics")))) Then
                ' The full Date is kept as read, including any time part. Nothing here moves it to
                ' the first day of the month.
                m_MonthOfStatistics = CType(Reader.GetValue(Reader.GetOrdinal("MonthOfStatistics")), Date)
            End If
            ' From here the Double members are read in declaration order. Each test-and-read pair
            ' stands alone, so their order matters only for which members are already updated when
            ' a later column fails.
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStock")))) Then
                ' CType converts numeric provider types such as Decimal, Single or Integer to
                ' Double. A text column would be parsed as a number under the current culture, so
                ' its decimal separator follows the running thread's settings.
                m_OpeningStock = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStock")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStockValue")))) Then
                m_OpeningStockValue = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStockValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStockVAT")))) Then
                m_OpeningStockVAT = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStockVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseQuantity")))) Then
                m_PurchaseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseValue")))) Then
                ' A money column held as Decimal becomes a Double here. A stored 1234.56 becomes
                ' the nearest Double, which prints as 1234.56 but is not exactly that fraction.
                m_PurchaseValue = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseVAT")))) Then
                m_PurchaseVAT = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnQuantity")))) Then
                ' There is no sign check on load: a stored return of -10 arrives as -10.
                m_PurchaseReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseReturnQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnValue")))) Then
                m_PurchaseReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseReturnValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseReturnVAT")))) Then
                m_PurchaseReturnVAT = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseReturnVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseQuantityWithoutReturn")))) Then
                ' Taken straight from its own column. The loader never subtracts
                ' PurchaseReturnQuantity from PurchaseQuantity, even though both were read just
                ' above.
                m_PurchaseQuantityWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseQuantityWithoutReturn")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseValueWithoutReturn")))) Then
                m_PurchaseValueWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseValueWithoutReturn")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseVATWithoutReturn")))) Then
                m_PurchaseVATWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseVATWithoutReturn")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleQuantity")))) Then
                m_SaleQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SaleQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleValue")))) Then
                ' SaleValue is read after SaleQuantity. If converting SaleValue fails, for example
                ' a text column holding letters, SaleQuantity is already updated and an
                ' InvalidCastException goes to the general catch clause.
                m_SaleValue = CType(Reader.GetValue(Reader.GetOrdinal("SaleValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleVAT")))) Then
                m_SaleVAT = CType(Reader.GetValue(Reader.GetOrdinal("SaleVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleReturnQuantity")))) Then
                m_SaleReturnQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SaleReturnQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleReturnValue")))) Then
                m_SaleReturnValue = CType(Reader.GetValue(Reader.GetOrdinal("SaleReturnValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleReturnVAT")))) Then
                m_SaleReturnVAT = CType(Reader.GetValue(Reader.GetOrdinal("SaleReturnVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleQuantityWithoutReturn")))) Then
                m_SaleQuantityWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("SaleQuantityWithoutReturn")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleValueWithoutReturn")))) Then
                m_SaleValueWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("SaleValueWithoutReturn")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleVATWithoutReturn")))) Then
                m_SaleVATWithoutReturn = CType(Reader.GetValue(Reader.GetOrdinal("SaleVATWithoutReturn")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("AdjustmentQuantity")))) Then
                m_AdjustmentQuantity = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("AdjustmentValue")))) Then
                ' Negative stored adjustments come through as negative Doubles, since CType does
                ' not take absolute values.
                m_AdjustmentValue = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("AdjustmentVAT")))) Then
                m_AdjustmentVAT = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")))) Then
                m_TemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStock")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TransferInQuantity")))) Then
                ' This begins the transfer-in trio. If TransferInQuantity were missing, every
                ' member from ProductCode through TemporaryStock would already be updated, and
                ' this trio would still hold the earlier row's figures.
                m_TransferInQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TransferInQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TransferInValue")))) Then
                m_TransferInValue = CType(Reader.GetValue(Reader.GetOrdinal("TransferInValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TransferInVAT")))) Then
                m_TransferInVAT = CType(Reader.GetValue(Reader.GetOrdinal("TransferInVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TransferOutQuantity")))) Then
                m_TransferOutQuantity = CType(Reader.GetValue(Reader.GetOrdinal("TransferOutQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TransferOutValue")))) Then
                m_TransferOutValue = CType(Reader.GetValue(Reader.GetOrdinal("TransferOutValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TransferOutVAT")))) Then
                m_TransferOutVAT = CType(Reader.GetValue(Reader.GetOrdinal("TransferOutVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")))) Then
                m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCIssuedQuantity")))) Then
                m_SalesDCIssuedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCIssuedQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCIssuedValue")))) Then
                m_SalesDCIssuedValue = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCIssuedValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCIssuedVAT")))) Then
                m_SalesDCIssuedVAT = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCIssuedVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCReceivedQuantity")))) Then
                m_SalesDCReceivedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCReceivedQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCReceivedValue")))) Then
                m_SalesDCReceivedValue = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCReceivedValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SalesDCReceivedVAT")))) Then
                m_SalesDCReceivedVAT = CType(Reader.GetValue(Reader.GetOrdinal("SalesDCReceivedVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DCIssuedQuantity")))) Then
                ' DCIssuedQuantity is a separate column from SalesDCIssuedQuantity. A result set
                ' carrying only one of the two fails the whole load at the first missing name.
                m_DCIssuedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("DCIssuedQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DCIssuedValue")))) Then
                m_DCIssuedValue = CType(Reader.GetValue(Reader.GetOrdinal("DCIssuedValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DCIssuedVAT")))) Then
                m_DCIssuedVAT = CType(Reader.GetValue(Reader.GetOrdinal("DCIssuedVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DCReceivedQuantity")))) Then
                m_DCReceivedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("DCReceivedQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DCReceivedValue")))) Then
                m_DCReceivedValue = CType(Reader.GetValue(Reader.GetOrdinal("DCReceivedValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DCReceivedVAT")))) Then
                m_DCReceivedVAT = CType(Reader.GetValue(Reader.GetOrdinal("DCReceivedVAT")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")))) Then
                m_DCTemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PendingPOCount")))) Then
                ' The same Integer conversion as ProductCode applies. A stored 7.5 would load as
                ' 8.
                m_PendingPOCount = CType(Reader.GetValue(Reader.GetOrdinal("PendingPOCount")), Integer)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PendingPOQuantity")))) Then
                ' Stays a Double on load, unlike PendingPOCount just above, so a stored 12.25 is
                ' kept rather than rounded.
                m_PendingPOQuantity = CType(Reader.GetValue(Reader.GetOrdinal("PendingPOQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastBillDate")))) Then
                ' CType unboxes a DateTime value directly. A column of a date-only type arrives
                ' with a midnight time part, and that is what LastBillDate then returns.
                m_LastBillDate = CType(Reader.GetValue(Reader.GetOrdinal("LastBillDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastBillNumber")))) Then
                ' Only NULL is skipped. An empty string in the column loads as an empty string,
                ' not Nothing.
                m_LastBillNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastBillNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesReturnDate")))) Then
                m_LastSalesReturnDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesReturnDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesReturnNumber")))) Then
                ' A fixed-width character column comes back padded to its declared length, and the
                ' padding is copied in as is, since nothing here trims.
                m_LastSalesReturnNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesReturnNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastGRNDate")))) Then
                m_LastGRNDate = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastGRNNumber")))) Then
                m_LastGRNNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastGRNNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastPurchaseReturnDate")))) Then
                m_LastPurchaseReturnDate = CType(Reader.GetValue(Reader.GetOrdinal("LastPurchaseReturnDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastPurchaseReturnNumber")))) Then
                m_LastPurchaseReturnNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastPurchaseReturnNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastAdjustmentDate")))) Then
                m_LastAdjustmentDate = CType(Reader.GetValue(Reader.GetOrdinal("LastAdjustmentDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastAdjustmentNumber")))) Then
                m_LastAdjustmentNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastAdjustmentNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastTransferInDate")))) Then
                m_LastTransferInDate = CType(Reader.GetValue(Reader.GetOrdinal("LastTransferInDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastTransferInNumber")))) Then
                m_LastTransferInNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastTransferInNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastTransferOutDate")))) Then
                m_LastTransferOutDate = CType(Reader.GetValue(Reader.GetOrdinal("LastTransferOutDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastTransferOutNumber")))) Then
                m_LastTransferOutNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastTransferOutNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastDCIssuedDate")))) Then
                m_LastDCIssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastDCIssuedDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastDCIssuedNumber")))) Then
                m_LastDCIssuedNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastDCIssuedNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastDCReceivedDate")))) Then
                m_LastDCReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastDCReceivedDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastDCReceivedNumber")))) Then
                m_LastDCReceivedNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastDCReceivedNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastPODate")))) Then
                m_LastPODate = CType(Reader.GetValue(Reader.GetOrdinal("LastPODate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastPONumber")))) Then
                ' If LastPONumber is stored as a numeric column, CType turns the boxed number into
                ' its text form, so 42 becomes "42" here.
                m_LastPONumber = CType(Reader.GetValue(Reader.GetOrdinal("LastPONumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("ReplacementQty")))) Then
                m_ReplacementQty = CType(Reader.GetValue(Reader.GetOrdinal("ReplacementQty")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("StockInHand")))) Then
                m_StockInHand = CType(Reader.GetValue(Reader.GetOrdinal("StockInHand")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("StockValueAtCostPrice")))) Then
                m_StockValueAtCostPrice = CType(Reader.GetValue(Reader.GetOrdinal("StockValueAtCostPrice")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("StockVATAtCostPrice")))) Then
                m_StockVATAtCostPrice = CType(Reader.GetValue(Reader.GetOrdinal("StockVATAtCostPrice")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("StockValueAtSalePrice")))) Then
                m_StockValueAtSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("StockValueAtSalePrice")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("StockVATAtSalePrice")))) Then
                m_StockVATAtSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("StockVATAtSalePrice")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("StockValueAtPurchasePrice")))) Then
                m_StockValueAtPurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("StockValueAtPurchasePrice")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("StockVATAtPurchasePrice")))) Then
                m_StockVATAtPurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("StockVATAtPurchasePrice")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SaleTransactionCount")))) Then
                ' An Integer count. A stored value above 2147483647 overflows here and ends in the
                ' general catch.
                m_SaleTransactionCount = CType(Reader.GetValue(Reader.GetOrdinal("SaleTransactionCount")), Integer)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseTransactionCount")))) Then
                ' A smallint or tinyint column widens to Integer without loss.
                m_PurchaseTransactionCount = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTransactionCount")), Integer)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningFreeStock")))) Then
                m_OpeningFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("OpeningFreeStock")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("FreeStockReceivedOnPurchase")))) Then
                m_FreeStockReceivedOnPurchase = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockReceivedOnPurchase")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("FreeStockIssuedOnSale")))) Then
                m_FreeStockIssuedOnSale = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockIssuedOnSale")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("FreeStockInHand")))) Then
                ' Taken as stored. The loader does not add FreeStockReceivedOnPurchase or subtract
                ' FreeStockIssuedOnSale, though both were read just before.
                m_FreeStockInHand = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockInHand")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("StockIssued")))) Then
                m_StockIssued = CType(Reader.GetValue(Reader.GetOrdinal("StockIssued")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("Receipt")))) Then
                ' The column is named simply Receipt. A result set that supplies ReceiptQuantity
                ' but not Receipt still fails here.
                m_Receipt = CType(Reader.GetValue(Reader.GetOrdinal("Receipt")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesDCReceivedDate")))) Then
                m_LastSalesDCReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesDCReceivedDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesDCReceivedNumber")))) Then
                m_LastSalesDCReceivedNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesDCReceivedNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesDCIssuedDate")))) Then
                m_LastSalesDCIssuedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesDCIssuedDate")), Date)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastSalesDCIssuedNumber")))) Then
                m_LastSalesDCIssuedNumber = CType(Reader.GetValue(Reader.GetOrdinal("LastSalesDCIssuedNumber")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningDiscountStock")))) Then
                m_OpeningDiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("OpeningDiscountStock")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DiscountStockPurchase")))) Then
                m_DiscountStockPurchase = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockPurchase")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("DiscountStockSales")))) Then
                m_DiscountStockSales = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockSales")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("VanStockReceived")))) Then
                m_VanStockReceived = CType(Reader.GetValue(Reader.GetOrdinal("VanStockReceived")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("VanStockIssued")))) Then
                m_VanStockIssued = CType(Reader.GetValue(Reader.GetOrdinal("VanStockIssued")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStockValueAtPurchase")))) Then
                m_OpeningStockValueAtPurchase = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStockValueAtPurchase")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("OpeningStockVATAtPurchase")))) Then
                m_OpeningStockVATAtPurchase = CType(Reader.GetValue(Reader.GetOrdinal("OpeningStockVATAtPurchase")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("CostOfSales")))) Then
                m_CostOfSales = CType(Reader.GetValue(Reader.GetOrdinal("CostOfSales")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PendingTransitQty")))) Then
                m_PendingTransitQty = CType(Reader.GetValue(Reader.GetOrdinal("PendingTransitQty")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TempFreeStock")))) Then
                m_TempFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("TempFreeStock")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TempDisStock")))) Then
                ' TempDisStock is looked up by that exact name. A result set that gives the column
                ' a different name makes GetOrdinal fail and sends the load to the
                ' IndexOutOfRangeException clause.
                m_TempDisStock = CType(Reader.GetValue(Reader.GetOrdinal("TempDisStock")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("TemporaryStockValue")))) Then
                m_TemporaryStockValue = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStockValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("InstituteSalesQty")))) Then
                m_InstituteSalesQty = CType(Reader.GetValue(Reader.GetOrdinal("InstituteSalesQty")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("InstituteSalesValue")))) Then
                m_InstituteSalesValue = CType(Reader.GetValue(Reader.GetOrdinal("InstituteSalesValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("InstituteSalesVat")))) Then
                m_InstituteSalesVat = CType(Reader.GetValue(Reader.GetOrdinal("InstituteSalesVat")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SubstockistSalesQty")))) Then
                m_SubstockistSalesQty = CType(Reader.GetValue(Reader.GetOrdinal("SubstockistSalesQty")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SubstockistSalesValue")))) Then
                m_SubstockistSalesValue = CType(Reader.GetValue(Reader.GetOrdinal("SubstockistSalesValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SubstockistSalesVat")))) Then
                m_SubstockistSalesVat = CType(Reader.GetValue(Reader.GetOrdinal("SubstockistSalesVat")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastPoQty")))) Then
                m_LastPoQty = CType(Reader.GetValue(Reader.GetOrdinal("LastPoQty")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("SalesReplacementValue")))) Then
                m_SalesReplacementValue = CType(Reader.GetValue(Reader.GetOrdinal("SalesReplacementValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseReplacementValue")))) Then
                m_PurchaseReplacementValue = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseReplacementValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastAdjustmentQuantity")))) Then
                ' Read late in the sequence, far from LastAdjustmentDate and LastAdjustmentNumber.
                ' If a column in between is missing, the date and number are already updated while
                ' this quantity still holds the earlier row's value.
                m_LastAdjustmentQuantity = CType(Reader.GetValue(Reader.GetOrdinal("LastAdjustmentQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("LastStockAdjUser")))) Then
                ' Loaded as stored, with no trimming. On a fresh object a NULL column leaves
                ' Nothing in the member.
                m_LastStockAdjUser = CType(Reader.GetValue(Reader.GetOrdinal("LastStockAdjUser")), String)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("PurchaseReplacementQty")))) Then
                m_PurchaseReplacementQty = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseReplacementQty")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("IssuedQuantity")))) Then
                m_IssuedQuantity = CType(Reader.GetValue(Reader.GetOrdinal("IssuedQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("IssuedValue")))) Then
                m_IssuedValue = CType(Reader.GetValue(Reader.GetOrdinal("IssuedValue")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("ReceiptQuantity")))) Then
                m_ReceiptQuantity = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptQuantity")), Double)
            End If
            If (Not (Reader.IsDBNull(Reader.GetOrdinal("ReceiptValue")))) Then
                ' If ReceiptValue alone were missing from the result set, the failure would come
                ' at this last test, after every other member had already taken the new row's
                ' values.
                m_ReceiptValue = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptValue")), Double)
            End If
        Catch ex As System.IndexOutOfRangeException
            ' Both catch clauses close the reader before rethrowing, so a caller whose load fails
            ' gets back a closed reader. On success the reader is left open and is not advanced.
            ' GetOrdinal reports a missing column with IndexOutOfRangeException, which is why that
            ' type gets its own message.
            Reader.Close()
            ' The exception text is placed where the field name goes, followed by the current
            ' Table value. When the text is the column name, for example StockInHand, the result
            ' reads "The Field StockInHand does not exist in table ProductTrans".
            Throw (New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table))
        Catch ex As System.Exception
            ' This clause covers any other failure, such as InvalidCastException from CType or
            ' OverflowException from an Integer column, and it also closes the reader first. It
            ' must stay below the IndexOutOfRangeException clause, since that type derives from
            ' Exception and would otherwise never be reached.
            Reader.Close()
            ' Rethrows the same exception object after the reader is closed, so the caller
            ' receives the original type, such as InvalidCastException, rather than an
            ' ApplicationException. If Reader.Close itself threw, that new exception would replace
            ' this one.
            Throw (ex)
        End Try
    End Sub

End Class
