Imports Fennoren

''' <summary>
''' This class provides the field members of the Products table as members, and
''' methods to access these members either individually, or all of them at once
''' </summary>
<System.Serializable()> Public MustInherit Class GenericProduct
    Inherits GenericWrapper

    ''' <summary>
    ''' m_ProductCode is Private, so only this class writes it: the ProductCode setter and
    ''' SetFieldValuesToFieldMembers do, and SetProperties never does. It starts at 0, the Integer
    ''' default, and stays 0 after a read that finds the column null.
    ''' </summary>
    Private m_ProductCode As [Integer]
    ''' <summary>
    ''' m_ProductName starts as Nothing. Reading a later row whose ProductName column is null keeps
    ''' the earlier name instead of clearing it.
    ''' </summary>
    Private m_ProductName As [String]
    ''' <summary>
    ''' m_DivisionCode keeps its text exactly as read. Leading zeros and trailing spaces from a
    ''' character column therefore reach the getter unchanged.
    ''' </summary>
    Private m_DivisionCode As [String]
    ''' <summary>
    ''' m_ManufacturerCode is a String like the other code members. A value read from a numeric
    ''' column is held in its text form, for example 15 as "15".
    ''' </summary>
    Private m_ManufacturerCode As [String]
    ''' <summary>
    ''' m_SupplierCode stays Nothing until a non-null SupplierCode column is read or the setter
    ''' assigns it, so a caller has to allow for Nothing.
    ''' </summary>
    Private m_SupplierCode As [String]
    ''' <summary>
    ''' m_AlternateSupplierCodes holds one String. Nothing in this class splits it into separate
    ''' codes or checks its format.
    ''' </summary>
    Private m_AlternateSupplierCodes As [String]
    ''' <summary>
    ''' m_AlternateProductCode is a String and m_ProductCode is an Integer. Copying one into the
    ''' other needs a conversion, and no member here does that.
    ''' </summary>
    Private m_AlternateProductCode As [String]
    ''' <summary>
    ''' m_UniversalProductCode is an Integer, so every stored value lies between -2147483648 and
    ''' 2147483647. A larger column value raises OverflowException during the read.
    ''' </summary>
    Private m_UniversalProductCode As [Integer]
    ''' <summary>
    ''' This member is declared As Integer without brackets. The bracketed [Integer] used on the
    ''' other members names the same type, so it behaves exactly like them.
    ''' </summary>
    Private m_BookProductCode As Integer
    ''' <summary>
    ''' m_OldCode is kept apart from m_ProductCode, and no step in this class updates one from the
    ''' other.
    ''' </summary>
    Private m_OldCode As [String]
    ''' <summary>
    ''' m_ProtectedProducts starts as False, the Boolean default, so an object that never read this
    ''' column reports False.
    ''' </summary>
    Private m_ProtectedProducts As [Boolean]
    ''' <summary>
    ''' m_ProductFullName and m_ProductName are separate members. Setting either one never changes
    ''' the other.
    ''' </summary>
    Private m_ProductFullName As [String]
    ''' <summary>
    ''' m_UnitOfMeasure is an Integer and m_UnitDescription is a String. The two are read and set
    ''' separately, and nothing keeps them consistent.
    ''' </summary>
    Private m_UnitOfMeasure As [Integer]
    ''' <summary>
    ''' m_UnitDescription, m_BulkDescription and m_BarCodeDescription are independent Strings, and
    ''' each one is Nothing on a fresh object.
    ''' </summary>
    Private m_UnitDescription As [String]
    Private m_BulkDescription As [String]
    Private m_BarCodeDescription As [String]
    ''' <summary>
    ''' m_PackageInformation is text and m_PackageId is an Integer. This class does no lookup from
    ''' one to the other.
    ''' </summary>
    Private m_PackageInformation As [String]
    Private m_PackageId As [Integer]
    ''' <summary>
    ''' m_Weight is a Double, so it holds fractions such as 0.25, and it also holds NaN or infinity
    ''' when the setter is given them.
    ''' </summary>
    Private m_Weight As [Double]
    ''' <summary>
    ''' m_AllowFractions is a plain flag. No step in this class reads it to round or reject any
    ''' quantity.
    ''' </summary>
    Private m_AllowFractions As [Boolean]
    ''' <summary>
    ''' The three stock-level members are independent Doubles. Nothing here requires the minimum to
    ''' be at or below the maximum, so 10 and 5 can be stored together.
    ''' </summary>
    Private m_MinimumStockLevel As [Double]
    Private m_MaximumStockLevel As [Double]
    ''' <summary>
    ''' m_ReorderLevel holds the value read or set. This class does not derive it from the minimum
    ''' or maximum levels.
    ''' </summary>
    Private m_ReorderLevel As [Double]
    ''' <summary>
    ''' m_MinMaxRatio and m_AutoMinMaxRatio are separate Doubles, and this class computes neither of
    ''' them from the stock levels.
    ''' </summary>
    Private m_MinMaxRatio As [Double]
    Private m_AutoMinMaxRatio As [Double]
    ''' <summary>
    ''' m_ScheduleCode is an Integer that starts at 0. A read that finds the column null leaves it
    ''' at 0 or at its earlier value.
    ''' </summary>
    Private m_ScheduleCode As [Integer]
    ''' <summary>
    ''' m_RopRatio holds the value as read or set. No computation in this class uses it.
    ''' </summary>
    Private m_RopRatio As [Double]
    ''' <summary>
    ''' m_MRP, m_PurchasePrice and m_SalePrice are Doubles. Money read from a decimal column keeps
    ''' only about 15 significant digits.
    ''' </summary>
    Private m_MRP As [Double]
    Private m_PurchasePrice As [Double]
    ''' <summary>
    ''' m_PurchaseUnit and m_SaleUnit are Doubles rather than Integers, so fractional units such as
    ''' 1.5 are kept as given.
    ''' </summary>
    Private m_PurchaseUnit As [Double]
    ''' <summary>
    ''' m_PurchaseTaxCode, m_SalesTaxCode and m_TaxId are separate Integers. This class derives none
    ''' of them from another.
    ''' </summary>
    Private m_PurchaseTaxCode As [Integer]
    ''' <summary>
    ''' m_AllowDirectInward starts as False and changes only through its setter or a non-null read.
    ''' </summary>
    Private m_AllowDirectInward As [Boolean]
    Private m_SalePrice As [Double]
    Private m_SaleUnit As [Double]
    Private m_SalesTaxCode As [Integer]
    ''' <summary>
    ''' m_StockReceived and m_TotalStock are independent. This class never adds one into the other.
    ''' </summary>
    Private m_StockReceived As [Double]
    Private m_TotalStock As [Double]
    ''' <summary>
    ''' StockType is a Short, so it holds only -32768 to 32767. A larger value read from the
    ''' database raises OverflowException during the read.
    ''' </summary>
    Private m_StockType As [Short]
    ''' <summary>
    ''' A date member whose column is null on a fresh object keeps DateTime.MinValue. The getter
    ''' returns that as if it were a stored date, and nothing here marks it as absent.
    ''' </summary>
    Private m_StockCheckDate As DateTime
    ''' <summary>
    ''' m_StockAdjustmentDate holds DateTime.MinValue until a non-null column is read or the setter
    ''' runs, in the same way as m_StockCheckDate.
    ''' </summary>
    Private m_StockAdjustmentDate As DateTime
    ''' <summary>
    ''' m_Remarks can be Nothing or an empty string, and the two stay distinct because nothing here
    ''' converts between them.
    ''' </summary>
    Private m_Remarks As [String]
    ''' <summary>
    ''' m_CostCentre is an Integer code with no range check, so any Integer can be stored.
    ''' </summary>
    Private m_CostCentre As [Integer]
    ''' <summary>
    ''' m_ProductType accepts any Integer, negatives included. This class gives no meaning to
    ''' particular values.
    ''' </summary>
    Private m_ProductType As [Integer]
    ''' <summary>
    ''' m_TaxAmount and m_TotalTax are separate Doubles. m_TotalTax is not computed from m_TaxAmount
    ''' here.
    ''' </summary>
    Private m_TaxAmount As [Double]
    Private m_TaxId As [Integer]
    Private m_ResaleTaxApplicable As [Boolean]
    ''' <summary>
    ''' m_CstOtherTax is a String, while the other tax amounts are Doubles, so it holds whatever
    ''' text was read or set.
    ''' </summary>
    Private m_CstOtherTax As [String]
    Private m_TotalTax As [Double]
    ''' <summary>
    ''' m_ItemCost holds the value read or set. It is not derived from the purchase price or the tax
    ''' members.
    ''' </summary>
    Private m_ItemCost As [Double]
    ''' <summary>
    ''' m_ExpiryDate is DateTime.MinValue until it is read or set, and nothing here compares it with
    ''' the current date.
    ''' </summary>
    Private m_ExpiryDate As DateTime
    ''' <summary>
    ''' m_BatchDescription is free text, Nothing until it is read or set.
    ''' </summary>
    Private m_BatchDescription As [String]
    ''' <summary>
    ''' m_FreeScheme and m_FreeSchemeBasedon are separate members. Changing the flag leaves the Byte
    ''' as it was, and the reverse is also true.
    ''' </summary>
    Private m_FreeScheme As [Boolean]
    Private m_CashDiscountEligibility As [Boolean]
    ''' <summary>
    ''' m_DiscountPerAllowInBill and m_Discount are separate Doubles. Neither one limits the other
    ''' in this class.
    ''' </summary>
    Private m_DiscountPerAllowInBill As [Double]
    Private m_Discount As [Double]
    ''' <summary>
    ''' m_TotalAmount holds what was read or set. It is not computed from the prices, tax or
    ''' discount members.
    ''' </summary>
    Private m_TotalAmount As [Double]
    ''' <summary>
    ''' m_StandardMargin, m_Margin and m_ExpectedMargin are independent Doubles, and m_MarginId is
    ''' an Integer stored beside them.
    ''' </summary>
    Private m_StandardMargin As [Double]
    Private m_Margin As [Double]
    Private m_MarginId As [Integer]
    Private m_ExpectedMargin As [Double]
    ''' <summary>
    ''' m_SurchargeBeforeTax and m_SurchargeAfterTax are stored as given. This class applies neither
    ''' of them to any price.
    ''' </summary>
    Private m_SurchargeBeforeTax As [Double]
    Private m_SurchargeAfterTax As [Double]
    ''' <summary>
    ''' m_TempOrderNo and m_TempOrderDate are kept separately, so one can be set while the other
    ''' keeps its default.
    ''' </summary>
    Private m_TempOrderNo As [Integer]
    Private m_TempOrderDate As DateTime
    ''' <summary>
    ''' m_OrderUnit, m_OrderQuantity and m_CalculateOrderQty are independent Doubles, and
    ''' m_CalculateOrderQty is not computed from the others here.
    ''' </summary>
    Private m_OrderUnit As [Double]
    Private m_OrderQuantity As [Double]
    ''' <summary>
    ''' m_MarkForOrder starts as False. Setting it fills in no other order member.
    ''' </summary>
    Private m_MarkForOrder As [Boolean]
    ''' <summary>
    ''' m_OrderAllId and m_AllId are distinct Integers with their own columns and parameter keys.
    ''' </summary>
    Private m_OrderAllId As [Integer]
    Private m_CalculateOrderQty As [Double]
    ''' <summary>
    ''' m_SubLocation, m_CategoryCode and m_SubCategory are Strings, while m_FlexCategoryCode is an
    ''' Integer.
    ''' </summary>
    Private m_SubLocation As [String]
    Private m_CategoryCode As [String]
    Private m_SubCategory As [String]
    Private m_FlexCategoryCode As [Integer]
    ''' <summary>
    ''' m_ABCSaleQty and m_ABCSaleValue are Doubles that hold what was read or set. This class
    ''' calculates neither one.
    ''' </summary>
    Private m_ABCSaleQty As [Double]
    Private m_ABCSaleValue As [Double]
    ''' <summary>
    ''' m_ConvertionFactor is an Integer, so a factor of 2.5 read from a decimal column becomes 2,
    ''' because halves round to the even number.
    ''' </summary>
    Private m_ConvertionFactor As [Integer]
    Private m_ConvertionUnitDesc As [String]
    ''' <summary>
    ''' m_TransactionId, m_SoldProductId and m_WantedBookId are Integers that start at 0 and have no
    ''' range check.
    ''' </summary>
    Private m_TransactionId As [Integer]
    Private m_SoldProductId As [Integer]
    Private m_WantedBookId As [Integer]
    Private m_AllId As [Integer]
    ''' <summary>
    ''' The flags from m_BatchAndExpiryCompulsory through m_AcceptRate start as False and change
    ''' only through a setter or a non-null read.
    ''' </summary>
    Private m_BatchAndExpiryCompulsory As [Boolean]
    Private m_BatchStockForWantedBook As [Boolean]
    Private m_UnitBasedBilling As [Boolean]
    Private m_DoNotCheckStock As [Boolean]
    Private m_AcceptRate As [Boolean]
    ''' <summary>
    ''' m_PriceLevel is a Boolean, so a numeric column value becomes False for 0 and True for any
    ''' other number.
    ''' </summary>
    Private m_PriceLevel As [Boolean]
    ''' <summary>
    ''' m_LastQuotePrice and m_PriceChange are Doubles, and m_PriceChange is not computed from the
    ''' other prices here.
    ''' </summary>
    Private m_LastQuotePrice As [Double]
    Private m_PriceChange As [Double]
    ''' <summary>
    ''' m_CommodityCode is text. A numeric column value is held in its text form.
    ''' </summary>
    Private m_CommodityCode As [String]
    ''' <summary>
    ''' m_InstitutePrice is independent of m_SalePrice, and setting one never updates the other.
    ''' </summary>
    Private m_InstitutePrice As [Double]
    ''' <summary>
    ''' m_CtrlOrDCtrlProduct is a plain flag that starts as False.
    ''' </summary>
    Private m_CtrlOrDCtrlProduct As [Boolean]
    ''' <summary>
    ''' m_ImportedDate and m_IsImported are set independently, so a True flag can sit beside a
    ''' DateTime.MinValue date.
    ''' </summary>
    Private m_ImportedDate As DateTime
    Private m_IsImported As [Boolean]
    ''' <summary>
    ''' m_FileName and m_LPName are Strings. No file is opened or checked because of them.
    ''' </summary>
    Private m_FileName As [String]
    Private m_LPName As [String]
    ''' <summary>
    ''' m_GodownNumber is an Integer that starts at 0.
    ''' </summary>
    Private m_GodownNumber As [Integer]
    ''' <summary>
    ''' m_CreationDate and m_ModifiedDate are not stamped automatically. They hold only what was
    ''' read or set.
    ''' </summary>
    Private m_CreationDate As DateTime
    ''' <summary>
    ''' m_CreatedbyUser and m_ModifiedbyUser hold names as read, with no trimming or case change.
    ''' </summary>
    Private m_CreatedbyUser As [String]
    Private m_ModifiedDate As DateTime
    Private m_ModifiedbyUser As [String]
    ''' <summary>
    ''' m_isActive is a Byte, not a Boolean, so it holds any value from 0 to 255, and its getter
    ''' returns that number.
    ''' </summary>
    Private m_isActive As [Byte]
    ''' <summary>
    ''' m_AllowExpiryClaim starts as False.
    ''' </summary>
    Private m_AllowExpiryClaim As [Boolean]
    ''' <summary>
    ''' m_BrandCode is an Integer code with no range check.
    ''' </summary>
    Private m_BrandCode As [Integer]
    ''' <summary>
    ''' FreeSchemeBasedon is also a Byte with the same 0 to 255 range. Its spelling, with a
    ''' lowercase "on", is the one the column, parameter and property all share.
    ''' </summary>
    Private m_FreeSchemeBasedon As [Byte]
    ''' <summary>
    ''' m_DoNotCheckCostInBill starts as False, and no step in this class reads it.
    ''' </summary>
    Private m_DoNotCheckCostInBill As [Boolean]
    ''' <summary>
    ''' m_ProductGroupCode, m_ProductStrengthCode and m_PackingCode are independent Integers that
    ''' start at 0.
    ''' </summary>
    Private m_ProductGroupCode As [Integer]
    Private m_ProductStrengthCode As [Integer]
    Private m_PackingCode As [Integer]
    ''' <summary>
    ''' m_ComputedMinStock and m_ComputedMaxStock hold values read or set. This class computes
    ''' nothing into them.
    ''' </summary>
    Private m_ComputedMinStock As [Double]
    Private m_ComputedMaxStock As [Double]
    ''' <summary>
    ''' m_ProductRemark is separate from m_Remarks, with its own property, column and parameter key.
    ''' </summary>
    Private m_ProductRemark As [String]
    ''' <summary>
    ''' m_ProductDrugCode is an Integer, so a column value above 2147483647 overflows during the
    ''' read.
    ''' </summary>
    Private m_ProductDrugCode As [Integer]
    ''' <summary>
    ''' m_IsMatrixProduct is independent of the attribute counts. Setting it changes none of them.
    ''' </summary>
    Private m_IsMatrixProduct As [Boolean]
    ''' <summary>
    ''' The five attribute counts are separate Integers rather than an array, so each one has its
    ''' own property, column and parameter key.
    ''' </summary>
    Private m_AttributeCount1 As [Integer]
    Private m_AttributeCount2 As [Integer]
    Private m_AttributeCount3 As [Integer]
    Private m_AttributeCount4 As [Integer]
    Private m_AttributeCount5 As [Integer]
    ''' <summary>
    ''' m_DefaultDiscountPercentage has no range check, so values such as 150 or -5 are stored as
    ''' given.
    ''' </summary>
    Private m_DefaultDiscountPercentage As [Double]
    ''' <summary>
    ''' m_DonotPrintBarcode uses a lowercase "not", and its property and column use the same
    ''' spelling.
    ''' </summary>
    Private m_DonotPrintBarcode As [Boolean]
    Private m_ProductLevelDiscount As [Boolean]
    ''' <summary>
    ''' m_Markup and m_MarkDown are independent Doubles. Neither one is applied to a price here.
    ''' </summary>
    Private m_Markup As [Double]
    Private m_MarkDown As [Double]
    ''' <summary>
    ''' m_ReworkSalePrice is a flag. Setting it does not change m_SalePrice.
    ''' </summary>
    Private m_ReworkSalePrice As [Boolean]
    Private m_MultipleInput As [Boolean]
    ''' <summary>
    ''' m_LpPackageInformation is separate from m_PackageInformation, and setting either leaves the
    ''' other unchanged.
    ''' </summary>
    Private m_LpPackageInformation As [String]
    ''' <summary>
    ''' m_AllowNegativeStock is a flag that no setter here consults, so m_TotalStock is never
    ''' checked against it.
    ''' </summary>
    Private m_AllowNegativeStock As [Boolean]
    ''' <summary>
    ''' m_OrderDate and m_OrderTime are both full DateTime values, so each one carries a date part
    ''' and a time part.
    ''' </summary>
    Private m_OrderDate As DateTime
    Private m_OrderTime As DateTime
    ''' <summary>
    ''' m_RateGroupCode is an Integer code that starts at 0.
    ''' </summary>
    Private m_RateGroupCode As [Integer]
    ''' <summary>
    ''' m_ConversionCaseLot is spelled "Conversion", unlike m_ConvertionFactor. Each name has to be
    ''' used exactly as declared.
    ''' </summary>
    Private m_ConversionCaseLot As [Integer]
    ''' <summary>
    ''' m_ShippingLot is a String, while m_ConversionCaseLot is an Integer.
    ''' </summary>
    Private m_ShippingLot As [String]
    Private m_AllowExpiryReplacement As [Boolean]
    ''' <summary>
    ''' m_NoOfMonthExpiryAllowed accepts any Integer, including 0 or negatives, because no range is
    ''' checked.
    ''' </summary>
    Private m_NoOfMonthExpiryAllowed As [Integer]
    ''' <summary>
    ''' m_ProductDiscountEligibility is separate from m_CashDiscountEligibility, and setting one
    ''' leaves the other unchanged.
    ''' </summary>
    Private m_ProductDiscountEligibility As [Boolean]


    ''' <summary>
    ''' Every property below follows this same pattern, and changes to the pattern should be made to
    ''' all of them together. The getter returns the member. The setter stores the member, marks the
    ''' property dirty and records its parameter value for a later save. Both accessors refuse to
    ''' work while IsAffected is True.
    ''' </summary>
    Public Property ProductCode As [Integer]
        Get
            ' When IsAffected is True the getter throws NoCurrentProductException instead of
            ' returning. The member itself is left untouched and still holds whatever was last
            ' loaded or set.
            If Not Me.IsAffected Then
                ' The Integer is returned by value, so changing the returned number never changes
                ' m_ProductCode.
                Return m_ProductCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            ' The IsAffected check comes first, so a set attempted in that state changes nothing
            ' and throws NoCurrentProductException.
            If Not Me.IsAffected Then
                ' A column that already has an entry under its parameter name in ExpressionParams
                ' cannot also be given a plain value. The check runs before anything is written,
                ' so a rejected set leaves the member, DirtyFields and AssignmentParams as they
                ' were. The exception carries the bare property name, here "ProductCode". The key
                ' tested must be exactly "@param_" followed by the property name.
                If ExpressionParams.ContainsKey("@param_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    ' The value is not compared with the current one. Setting a property to the
                    ' value it already holds still marks it dirty and records a parameter. There
                    ' is no range, sign or null check at this point.
                    m_ProductCode = value
                    ' The entry is written by key, so setting the same property twice writes to
                    ' the same DirtyFields key again rather than through a separate add. The
                    ' stored value is the property name itself.
                    DirtyFields("ProductCode") = "ProductCode"
                    ' The recorded parameter value is the value as passed, and the last set before
                    ' saving wins. The key "@param_ProductCode" has the same form SetProperties
                    ' builds from a key with spaces removed. A value recorded here can therefore
                    ' be replaced by SetProperties, and the reverse is also true.
                    AssignmentParams.Item("@param_ProductCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A string property returns Nothing on a fresh object until a non-null column is read or a
    ''' value is set. The setter records Nothing as the parameter value when given Nothing, because
    ''' nothing here substitutes an empty string.
    ''' </summary>
    Public Property ProductName As [String]
        Get
            ' The getter makes the same IsAffected test as ProductCode. A member that is Nothing
            ' is returned as Nothing, with no substitution.
            If Not Me.IsAffected Then
                ' Strings are immutable, so handing out the member reference gives no caller a way
                ' to change the stored name.
                Return m_ProductName
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                ' When ExpressionParams already holds "@param_ProductName", this set throws before
                ' any write, so the getter keeps returning the previous name.
                If ExpressionParams.ContainsKey("@param_ProductName") Then
                    Throw New ExpressionFoundException("ProductName")
                Else
                    m_ProductName = value
                    DirtyFields("ProductName") = "ProductName"
                    ' Nothing is recorded as Nothing and an empty string as an empty string, so
                    ' the two stay distinct in AssignmentParams.
                    AssignmentParams.Item("@param_ProductName") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    Public Property DivisionCode As [String]
        Get
            If Not Me.IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams.Item("@param_DivisionCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A successful set writes three places in a fixed order: the member, then DirtyFields, then
    ''' AssignmentParams. If a later write threw, the earlier ones would already hold the new
    ''' manufacturer code.
    ''' </summary>
    Public Property ManufacturerCode As [String]
        Get
            If Not Me.IsAffected Then
                Return m_ManufacturerCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                Else
                    m_ManufacturerCode = value
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams.Item("@param_ManufacturerCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode takes any String, including Nothing and the empty string, and records it
    ''' unchanged. No trimming or case change is applied.
    ''' </summary>
    Public Property SupplierCode As [String]
        Get
            If Not Me.IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams.Item("@param_SupplierCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The whole text is recorded as one parameter value. A list joined by separators is saved as
    ''' that single string.
    ''' </summary>
    Public Property AlternateSupplierCodes As [String]
        Get
            If Not Me.IsAffected Then
                Return m_AlternateSupplierCodes
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AlternateSupplierCodes") Then
                    Throw New ExpressionFoundException("AlternateSupplierCodes")
                Else
                    m_AlternateSupplierCodes = value
                    DirtyFields("AlternateSupplierCodes") = "AlternateSupplierCodes"
                    AssignmentParams.Item("@param_AlternateSupplierCodes") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting AlternateProductCode leaves ProductCode untouched, because the two properties share
    ''' no member, key or check.
    ''' </summary>
    Public Property AlternateProductCode As [String]
        Get
            If Not Me.IsAffected Then
                Return m_AlternateProductCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AlternateProductCode") Then
                    Throw New ExpressionFoundException("AlternateProductCode")
                Else
                    m_AlternateProductCode = value
                    DirtyFields("AlternateProductCode") = "AlternateProductCode"
                    AssignmentParams.Item("@param_AlternateProductCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The type is Integer, so a caller holding a Long has to convert it before the set. A value
    ''' above 2147483647 fails at that conversion with OverflowException.
    ''' </summary>
    Public Property UniversalProductCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_UniversalProductCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_UniversalProductCode") Then
                    Throw New ExpressionFoundException("UniversalProductCode")
                Else
                    m_UniversalProductCode = value
                    DirtyFields("UniversalProductCode") = "UniversalProductCode"
                    AssignmentParams.Item("@param_UniversalProductCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property is declared with the bracketed [Integer] and its member with plain Integer.
    ''' Both name System.Int32, so the value moves between them with no conversion.
    ''' </summary>
    Public Property BookProductCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_BookProductCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BookProductCode") Then
                    Throw New ExpressionFoundException("BookProductCode")
                Else
                    m_BookProductCode = value
                    DirtyFields("BookProductCode") = "BookProductCode"
                    AssignmentParams.Item("@param_BookProductCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    Public Property OldCode As [String]
        Get
            If Not Me.IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams.Item("@param_OldCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A flag property returns False on a fresh object when its column was null. That cannot be
    ''' told apart from a stored False.
    ''' </summary>
    Public Property ProtectedProducts As [Boolean]
        Get
            ' The IsAffected test runs first, so reading ProtectedProducts on an affected object
            ' throws even though the member still holds True or False.
            If Not Me.IsAffected Then
                Return m_ProtectedProducts
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProtectedProducts") Then
                    Throw New ExpressionFoundException("ProtectedProducts")
                Else
                    m_ProtectedProducts = value
                    DirtyFields("ProtectedProducts") = "ProtectedProducts"
                    ' The Boolean is recorded boxed, so AssignmentParams holds True or False, not
                    ' 1 or 0.
                    AssignmentParams.Item("@param_ProtectedProducts") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductFullName is set and recorded on its own. Assigning ProductName does not fill it in or
    ''' mark it dirty.
    ''' </summary>
    Public Property ProductFullName As [String]
        Get
            If Not Me.IsAffected Then
                Return m_ProductFullName
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductFullName") Then
                    Throw New ExpressionFoundException("ProductFullName")
                Else
                    m_ProductFullName = value
                    DirtyFields("ProductFullName") = "ProductFullName"
                    AssignmentParams.Item("@param_ProductFullName") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' With Option Strict Off a caller may pass a Double such as 2.5. It is converted to 2 before
    ''' the setter runs, because halves round to even, and 2 is what is stored and recorded.
    ''' </summary>
    Public Property UnitOfMeasure As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_UnitOfMeasure
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnitOfMeasure") Then
                    Throw New ExpressionFoundException("UnitOfMeasure")
                Else
                    m_UnitOfMeasure = value
                    DirtyFields("UnitOfMeasure") = "UnitOfMeasure"
                    AssignmentParams.Item("@param_UnitOfMeasure") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' UnitDescription is independent of UnitOfMeasure. Changing the unit code does not refresh
    ''' this text, so both must be set when they are meant to agree.
    ''' </summary>
    Public Property UnitDescription As [String]
        Get
            If Not Me.IsAffected Then
                Return m_UnitDescription
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnitDescription") Then
                    Throw New ExpressionFoundException("UnitDescription")
                Else
                    m_UnitDescription = value
                    DirtyFields("UnitDescription") = "UnitDescription"
                    AssignmentParams.Item("@param_UnitDescription") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BulkDescription stores and records any text, and a null column on read leaves the previous
    ''' text in place.
    ''' </summary>
    Public Property BulkDescription As [String]
        Get
            If Not Me.IsAffected Then
                Return m_BulkDescription
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BulkDescription") Then
                    Throw New ExpressionFoundException("BulkDescription")
                Else
                    m_BulkDescription = value
                    DirtyFields("BulkDescription") = "BulkDescription"
                    AssignmentParams.Item("@param_BulkDescription") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The text is stored and recorded as given. No barcode format or check digit is validated
    ''' here.
    ''' </summary>
    Public Property BarCodeDescription As [String]
        Get
            If Not Me.IsAffected Then
                Return m_BarCodeDescription
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BarCodeDescription") Then
                    Throw New ExpressionFoundException("BarCodeDescription")
                Else
                    m_BarCodeDescription = value
                    DirtyFields("BarCodeDescription") = "BarCodeDescription"
                    AssignmentParams.Item("@param_BarCodeDescription") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting PackageInformation does not touch PackageId, and the reverse is also true. Each
    ''' property records its own parameter.
    ''' </summary>
    Public Property PackageInformation As [String]
        Get
            If Not Me.IsAffected Then
                Return m_PackageInformation
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackageInformation") Then
                    Throw New ExpressionFoundException("PackageInformation")
                Else
                    m_PackageInformation = value
                    DirtyFields("PackageInformation") = "PackageInformation"
                    AssignmentParams.Item("@param_PackageInformation") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PackageId returns 0 on a fresh object when its column was null, which cannot be told apart
    ''' from a stored 0.
    ''' </summary>
    Public Property PackageId As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_PackageId
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackageId") Then
                    Throw New ExpressionFoundException("PackageId")
                Else
                    m_PackageId = value
                    DirtyFields("PackageId") = "PackageId"
                    AssignmentParams.Item("@param_PackageId") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Double property returns 0 on a fresh object when its column was null, which cannot be told
    ''' apart from a stored 0. The setter also accepts NaN and infinity, because no check is made
    ''' before recording the value.
    ''' </summary>
    Public Property Weight As [Double]
        Get
            ' The IsAffected check applies to reads as well, so code that only displays Weight
            ' still has to handle NoCurrentProductException.
            If Not Me.IsAffected Then
                Return m_Weight
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Weight") Then
                    Throw New ExpressionFoundException("Weight")
                Else
                    m_Weight = value
                    DirtyFields("Weight") = "Weight"
                    ' A NaN given here is recorded as NaN under "@param_Weight", so whatever later
                    ' uses the parameter receives it unchanged.
                    AssignmentParams.Item("@param_Weight") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting AllowFractions to False does not round Weight or any stock quantity already held.
    ''' Only its own member and parameter change.
    ''' </summary>
    Public Property AllowFractions As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_AllowFractions
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowFractions") Then
                    Throw New ExpressionFoundException("AllowFractions")
                Else
                    m_AllowFractions = value
                    DirtyFields("AllowFractions") = "AllowFractions"
                    AssignmentParams.Item("@param_AllowFractions") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter does not compare the value with MaximumStockLevel. A minimum of 50 with a maximum
    ''' of 20 is accepted, and both values are recorded.
    ''' </summary>
    Public Property MinimumStockLevel As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_MinimumStockLevel
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MinimumStockLevel") Then
                    Throw New ExpressionFoundException("MinimumStockLevel")
                Else
                    m_MinimumStockLevel = value
                    DirtyFields("MinimumStockLevel") = "MinimumStockLevel"
                    AssignmentParams.Item("@param_MinimumStockLevel") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Negative values such as -1 are accepted and recorded, because the setter checks only
    ''' IsAffected and ExpressionParams.
    ''' </summary>
    Public Property MaximumStockLevel As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_MaximumStockLevel
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MaximumStockLevel") Then
                    Throw New ExpressionFoundException("MaximumStockLevel")
                Else
                    m_MaximumStockLevel = value
                    DirtyFields("MaximumStockLevel") = "MaximumStockLevel"
                    AssignmentParams.Item("@param_MaximumStockLevel") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReorderLevel is stored, not computed from RopRatio or the stock levels, so it changes only
    ''' when it is set or read.
    ''' </summary>
    Public Property ReorderLevel As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_ReorderLevel
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReorderLevel") Then
                    Throw New ExpressionFoundException("ReorderLevel")
                Else
                    m_ReorderLevel = value
                    DirtyFields("ReorderLevel") = "ReorderLevel"
                    AssignmentParams.Item("@param_ReorderLevel") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A ratio of 0 is accepted. No code in this class divides by it, so no DivideByZeroException
    ''' can start here.
    ''' </summary>
    Public Property MinMaxRatio As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_MinMaxRatio
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MinMaxRatio") Then
                    Throw New ExpressionFoundException("MinMaxRatio")
                Else
                    m_MinMaxRatio = value
                    DirtyFields("MinMaxRatio") = "MinMaxRatio"
                    AssignmentParams.Item("@param_MinMaxRatio") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AutoMinMaxRatio is stored and recorded like MinMaxRatio, but in its own member and under its
    ''' own key, so setting one never changes the other.
    ''' </summary>
    Public Property AutoMinMaxRatio As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_AutoMinMaxRatio
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoMinMaxRatio") Then
                    Throw New ExpressionFoundException("AutoMinMaxRatio")
                Else
                    m_AutoMinMaxRatio = value
                    DirtyFields("AutoMinMaxRatio") = "AutoMinMaxRatio"
                    AssignmentParams.Item("@param_AutoMinMaxRatio") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ScheduleCode takes any Integer. The setter checks the code against nothing else, so a code
    ''' that matches no other record is still stored and recorded.
    ''' </summary>
    Public Property ScheduleCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_ScheduleCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ScheduleCode") Then
                    Throw New ExpressionFoundException("ScheduleCode")
                Else
                    m_ScheduleCode = value
                    DirtyFields("ScheduleCode") = "ScheduleCode"
                    AssignmentParams.Item("@param_ScheduleCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    Public Property RopRatio As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_RopRatio
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RopRatio") Then
                    Throw New ExpressionFoundException("RopRatio")
                Else
                    m_RopRatio = value
                    DirtyFields("RopRatio") = "RopRatio"
                    AssignmentParams.Item("@param_RopRatio") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MRP is a Double, so a price such as 19.99 is held as the nearest binary value. Comparing it
    ''' with a decimal price may need rounding first.
    ''' </summary>
    Public Property MRP As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams.Item("@param_MRP") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PurchasePrice and SalePrice are separate. Setting one does not recompute the other or any
    ''' margin property.
    ''' </summary>
    Public Property PurchasePrice As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams.Item("@param_PurchasePrice") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A PurchaseUnit of 0 is accepted, and no code here divides a price by it.
    ''' </summary>
    Public Property PurchaseUnit As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = value
                    DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams.Item("@param_PurchaseUnit") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    Public Property PurchaseTaxCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = value
                    DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams.Item("@param_PurchaseTaxCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllowDirectInward is a flag with no dependants here. Setting it marks only its own field
    ''' dirty.
    ''' </summary>
    Public Property AllowDirectInward As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_AllowDirectInward
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowDirectInward") Then
                    Throw New ExpressionFoundException("AllowDirectInward")
                Else
                    m_AllowDirectInward = value
                    DirtyFields("AllowDirectInward") = "AllowDirectInward"
                    AssignmentParams.Item("@param_AllowDirectInward") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    Public Property SalePrice As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams.Item("@param_SalePrice") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SaleUnit is independent of PurchaseUnit, and a unit of 0 is accepted, since no division
    ''' happens here.
    ''' </summary>
    Public Property SaleUnit As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    m_SaleUnit = value
                    DirtyFields("SaleUnit") = "SaleUnit"
                    AssignmentParams.Item("@param_SaleUnit") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SalesTaxCode is recorded as an Integer. Setting it does not update TaxAmount or TotalTax.
    ''' </summary>
    Public Property SalesTaxCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    m_SalesTaxCode = value
                    DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    AssignmentParams.Item("@param_SalesTaxCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockReceived is not added into TotalStock. Setting it to 5 leaves TotalStock unchanged
    ''' unless TotalStock is set too.
    ''' </summary>
    Public Property StockReceived As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_StockReceived
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockReceived") Then
                    Throw New ExpressionFoundException("StockReceived")
                Else
                    m_StockReceived = value
                    DirtyFields("StockReceived") = "StockReceived"
                    AssignmentParams.Item("@param_StockReceived") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalStock accepts negative values such as -3 whatever AllowNegativeStock says, because the
    ''' setter does not read that flag.
    ''' </summary>
    Public Property TotalStock As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_TotalStock
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalStock") Then
                    Throw New ExpressionFoundException("TotalStock")
                Else
                    m_TotalStock = value
                    DirtyFields("TotalStock") = "TotalStock"
                    AssignmentParams.Item("@param_TotalStock") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockType records its parameter value as a Short. A caller holding an Integer has to convert
    ''' it first, and a value outside the Short range fails at that conversion rather than here.
    ''' </summary>
    Public Property StockType As [Short]
        Get
            ' The Short is returned by value. A caller that widens it to Integer does so without
            ' loss.
            If Not Me.IsAffected Then
                Return m_StockType
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Short)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockType") Then
                    Throw New ExpressionFoundException("StockType")
                Else
                    m_StockType = value
                    DirtyFields("StockType") = "StockType"
                    ' The value is recorded boxed as a Short, so code that reads the parameter
                    ' receives that narrower type rather than an Integer.
                    AssignmentParams.Item("@param_StockType") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A date property setter accepts any DateTime, including DateTime.MinValue, and records it
    ''' unchanged as the parameter value.
    ''' </summary>
    Public Property StockCheckDate As DateTime
        Get
            ' The getter returns DateTime.MinValue for a column that was null on a fresh object,
            ' so callers that need to detect a missing date must compare against it.
            If Not Me.IsAffected Then
                Return m_StockCheckDate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockCheckDate") Then
                    Throw New ExpressionFoundException("StockCheckDate")
                Else
                    m_StockCheckDate = value
                    DirtyFields("StockCheckDate") = "StockCheckDate"
                    ' The DateTime keeps its full time of day and its Kind. Nothing here strips
                    ' the time part.
                    AssignmentParams.Item("@param_StockCheckDate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' StockAdjustmentDate is independent of StockCheckDate. Neither setter stamps the other date
    ''' or the current time.
    ''' </summary>
    Public Property StockAdjustmentDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_StockAdjustmentDate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StockAdjustmentDate") Then
                    Throw New ExpressionFoundException("StockAdjustmentDate")
                Else
                    m_StockAdjustmentDate = value
                    DirtyFields("StockAdjustmentDate") = "StockAdjustmentDate"
                    AssignmentParams.Item("@param_StockAdjustmentDate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Remarks and ProductRemark are different properties with different keys. Setting Remarks does
    ''' not mark ProductRemark dirty.
    ''' </summary>
    Public Property Remarks As [String]
        Get
            If Not Me.IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    m_Remarks = value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams.Item("@param_Remarks") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CostCentre returns 0 for a column that was null on a fresh object, so 0 cannot show whether
    ''' a cost centre was stored.
    ''' </summary>
    Public Property CostCentre As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_CostCentre
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CostCentre") Then
                    Throw New ExpressionFoundException("CostCentre")
                Else
                    m_CostCentre = value
                    DirtyFields("CostCentre") = "CostCentre"
                    AssignmentParams.Item("@param_CostCentre") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductType takes any Integer. With Option Strict Off, a caller passing 3.5 stores 4,
    ''' because halves round to the even number.
    ''' </summary>
    Public Property ProductType As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_ProductType
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductType") Then
                    Throw New ExpressionFoundException("ProductType")
                Else
                    m_ProductType = value
                    DirtyFields("ProductType") = "ProductType"
                    AssignmentParams.Item("@param_ProductType") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TaxAmount is a stored Double. It is not recomputed from TaxId, TotalTax or any price when
    ''' those change.
    ''' </summary>
    Public Property TaxAmount As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = value
                    DirtyFields("TaxAmount") = "TaxAmount"
                    AssignmentParams.Item("@param_TaxAmount") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    Public Property TaxId As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_TaxId
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TaxId") Then
                    Throw New ExpressionFoundException("TaxId")
                Else
                    m_TaxId = value
                    DirtyFields("TaxId") = "TaxId"
                    AssignmentParams.Item("@param_TaxId") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting ResaleTaxApplicable does not change TaxAmount or TotalTax. Only its own member and
    ''' parameter are written.
    ''' </summary>
    Public Property ResaleTaxApplicable As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_ResaleTaxApplicable
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ResaleTaxApplicable") Then
                    Throw New ExpressionFoundException("ResaleTaxApplicable")
                Else
                    m_ResaleTaxApplicable = value
                    DirtyFields("ResaleTaxApplicable") = "ResaleTaxApplicable"
                    AssignmentParams.Item("@param_ResaleTaxApplicable") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CstOtherTax is a String, so a tax figure given here is recorded as text, for example "4"
    ''' rather than the number 4.
    ''' </summary>
    Public Property CstOtherTax As [String]
        Get
            If Not Me.IsAffected Then
                Return m_CstOtherTax
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CstOtherTax") Then
                    Throw New ExpressionFoundException("CstOtherTax")
                Else
                    m_CstOtherTax = value
                    DirtyFields("CstOtherTax") = "CstOtherTax"
                    AssignmentParams.Item("@param_CstOtherTax") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalTax is recorded as given. Changing TaxAmount afterwards does not update it.
    ''' </summary>
    Public Property TotalTax As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_TotalTax
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalTax") Then
                    Throw New ExpressionFoundException("TotalTax")
                Else
                    m_TotalTax = value
                    DirtyFields("TotalTax") = "TotalTax"
                    AssignmentParams.Item("@param_TotalTax") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCost holds whatever was set or read. Changing PurchasePrice or TotalTax leaves it at its
    ''' previous value.
    ''' </summary>
    Public Property ItemCost As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = value
                    DirtyFields("ItemCost") = "ItemCost"
                    AssignmentParams.Item("@param_ItemCost") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExpiryDate accepts past dates. The setter records them without comparing them with the
    ''' current date or with NoOfMonthExpiryAllowed.
    ''' </summary>
    Public Property ExpiryDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ExpiryDate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    m_ExpiryDate = value
                    DirtyFields("ExpiryDate") = "ExpiryDate"
                    AssignmentParams.Item("@param_ExpiryDate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchDescription records any text, including Nothing. BatchAndExpiryCompulsory is not
    ''' consulted here.
    ''' </summary>
    Public Property BatchDescription As [String]
        Get
            If Not Me.IsAffected Then
                Return m_BatchDescription
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = value
                    DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams.Item("@param_BatchDescription") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FreeScheme changes only its own flag. FreeSchemeBasedon keeps its Byte value whichever way
    ''' this is set.
    ''' </summary>
    Public Property FreeScheme As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_FreeScheme
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeScheme") Then
                    Throw New ExpressionFoundException("FreeScheme")
                Else
                    m_FreeScheme = value
                    DirtyFields("FreeScheme") = "FreeScheme"
                    AssignmentParams.Item("@param_FreeScheme") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CashDiscountEligibility is independent of ProductDiscountEligibility. Each one records its
    ''' own Boolean.
    ''' </summary>
    Public Property CashDiscountEligibility As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_CashDiscountEligibility
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CashDiscountEligibility") Then
                    Throw New ExpressionFoundException("CashDiscountEligibility")
                Else
                    m_CashDiscountEligibility = value
                    DirtyFields("CashDiscountEligibility") = "CashDiscountEligibility"
                    AssignmentParams.Item("@param_CashDiscountEligibility") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No upper bound is applied, so a value of 150 is stored and recorded, and Discount is not
    ''' checked against it.
    ''' </summary>
    Public Property DiscountPerAllowInBill As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_DiscountPerAllowInBill
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DiscountPerAllowInBill") Then
                    Throw New ExpressionFoundException("DiscountPerAllowInBill")
                Else
                    m_DiscountPerAllowInBill = value
                    DirtyFields("DiscountPerAllowInBill") = "DiscountPerAllowInBill"
                    AssignmentParams.Item("@param_DiscountPerAllowInBill") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discount is independent of DiscountPerAllowInBill and DefaultDiscountPercentage, and none of
    ''' these setters reads another.
    ''' </summary>
    Public Property Discount As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_Discount
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Discount") Then
                    Throw New ExpressionFoundException("Discount")
                Else
                    m_Discount = value
                    DirtyFields("Discount") = "Discount"
                    AssignmentParams.Item("@param_Discount") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TotalAmount is set, not computed. After a change to SalePrice or Discount it keeps its
    ''' previous value until it is set too.
    ''' </summary>
    Public Property TotalAmount As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                Else
                    m_TotalAmount = value
                    DirtyFields("TotalAmount") = "TotalAmount"
                    AssignmentParams.Item("@param_TotalAmount") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' StandardMargin is stored as given and is not derived from PurchasePrice or SalePrice.
    ''' </summary>
    Public Property StandardMargin As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_StandardMargin
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_StandardMargin") Then
                    Throw New ExpressionFoundException("StandardMargin")
                Else
                    m_StandardMargin = value
                    DirtyFields("StandardMargin") = "StandardMargin"
                    AssignmentParams.Item("@param_StandardMargin") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Margin is independent of StandardMargin and ExpectedMargin. Setting it marks only "Margin"
    ''' dirty.
    ''' </summary>
    Public Property Margin As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = value
                    DirtyFields("Margin") = "Margin"
                    AssignmentParams.Item("@param_Margin") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarginId is an Integer stored with no check that it matches the Margin value.
    ''' </summary>
    Public Property MarginId As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_MarginId
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarginId") Then
                    Throw New ExpressionFoundException("MarginId")
                Else
                    m_MarginId = value
                    DirtyFields("MarginId") = "MarginId"
                    AssignmentParams.Item("@param_MarginId") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ExpectedMargin accepts negative values, which are stored and recorded as given.
    ''' </summary>
    Public Property ExpectedMargin As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_ExpectedMargin
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ExpectedMargin") Then
                    Throw New ExpressionFoundException("ExpectedMargin")
                Else
                    m_ExpectedMargin = value
                    DirtyFields("ExpectedMargin") = "ExpectedMargin"
                    AssignmentParams.Item("@param_ExpectedMargin") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SurchargeBeforeTax is stored and recorded only. No price or tax member is adjusted by it.
    ''' </summary>
    Public Property SurchargeBeforeTax As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
                    Throw New ExpressionFoundException("SurchargeBeforeTax")
                Else
                    m_SurchargeBeforeTax = value
                    DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                    AssignmentParams.Item("@param_SurchargeBeforeTax") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SurchargeAfterTax is kept apart from SurchargeBeforeTax, and setting one does not change the
    ''' other.
    ''' </summary>
    Public Property SurchargeAfterTax As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
                    Throw New ExpressionFoundException("SurchargeAfterTax")
                Else
                    m_SurchargeAfterTax = value
                    DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                    AssignmentParams.Item("@param_SurchargeAfterTax") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempOrderNo is an Integer with no sequence or uniqueness check, so any number can be stored,
    ''' duplicates included.
    ''' </summary>
    Public Property TempOrderNo As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_TempOrderNo
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempOrderNo") Then
                    Throw New ExpressionFoundException("TempOrderNo")
                Else
                    m_TempOrderNo = value
                    DirtyFields("TempOrderNo") = "TempOrderNo"
                    AssignmentParams.Item("@param_TempOrderNo") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TempOrderDate keeps DateTime.MinValue on a fresh object when its column was null, and
    ''' setting TempOrderNo does not fill it.
    ''' </summary>
    Public Property TempOrderDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_TempOrderDate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TempOrderDate") Then
                    Throw New ExpressionFoundException("TempOrderDate")
                Else
                    m_TempOrderDate = value
                    DirtyFields("TempOrderDate") = "TempOrderDate"
                    AssignmentParams.Item("@param_TempOrderDate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderUnit is a Double, so fractional units are accepted and recorded.
    ''' </summary>
    Public Property OrderUnit As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_OrderUnit
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderUnit") Then
                    Throw New ExpressionFoundException("OrderUnit")
                Else
                    m_OrderUnit = value
                    DirtyFields("OrderUnit") = "OrderUnit"
                    AssignmentParams.Item("@param_OrderUnit") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderQuantity is independent of CalculateOrderQty. Setting one leaves the other as it was.
    ''' </summary>
    Public Property OrderQuantity As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_OrderQuantity
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
                    Throw New ExpressionFoundException("OrderQuantity")
                Else
                    m_OrderQuantity = value
                    DirtyFields("OrderQuantity") = "OrderQuantity"
                    AssignmentParams.Item("@param_OrderQuantity") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Marking a product for order changes only this flag. OrderQuantity and TempOrderNo are not
    ''' filled in.
    ''' </summary>
    Public Property MarkForOrder As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_MarkForOrder
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarkForOrder") Then
                    Throw New ExpressionFoundException("MarkForOrder")
                Else
                    m_MarkForOrder = value
                    DirtyFields("MarkForOrder") = "MarkForOrder"
                    AssignmentParams.Item("@param_MarkForOrder") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderAllId is separate from AllId, with its own member, column and parameter key.
    ''' </summary>
    Public Property OrderAllId As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_OrderAllId
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderAllId") Then
                    Throw New ExpressionFoundException("OrderAllId")
                Else
                    m_OrderAllId = value
                    DirtyFields("OrderAllId") = "OrderAllId"
                    AssignmentParams.Item("@param_OrderAllId") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CalculateOrderQty is stored, not calculated here. Its value changes only when it is set or
    ''' read from a row.
    ''' </summary>
    Public Property CalculateOrderQty As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_CalculateOrderQty
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CalculateOrderQty") Then
                    Throw New ExpressionFoundException("CalculateOrderQty")
                Else
                    m_CalculateOrderQty = value
                    DirtyFields("CalculateOrderQty") = "CalculateOrderQty"
                    AssignmentParams.Item("@param_CalculateOrderQty") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SubLocation records any text, including Nothing, as its parameter value.
    ''' </summary>
    Public Property SubLocation As [String]
        Get
            If Not Me.IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = value
                    DirtyFields("SubLocation") = "SubLocation"
                    AssignmentParams.Item("@param_SubLocation") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CategoryCode is a String, while FlexCategoryCode is an Integer, so the two cannot share
    ''' values without conversion.
    ''' </summary>
    Public Property CategoryCode As [String]
        Get
            If Not Me.IsAffected Then
                Return m_CategoryCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CategoryCode") Then
                    Throw New ExpressionFoundException("CategoryCode")
                Else
                    m_CategoryCode = value
                    DirtyFields("CategoryCode") = "CategoryCode"
                    AssignmentParams.Item("@param_CategoryCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SubCategory is independent of CategoryCode, and no pairing between them is checked.
    ''' </summary>
    Public Property SubCategory As [String]
        Get
            If Not Me.IsAffected Then
                Return m_SubCategory
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SubCategory") Then
                    Throw New ExpressionFoundException("SubCategory")
                Else
                    m_SubCategory = value
                    DirtyFields("SubCategory") = "SubCategory"
                    AssignmentParams.Item("@param_SubCategory") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' FlexCategoryCode returns 0 for a column that was null on a fresh object.
    ''' </summary>
    Public Property FlexCategoryCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_FlexCategoryCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FlexCategoryCode") Then
                    Throw New ExpressionFoundException("FlexCategoryCode")
                Else
                    m_FlexCategoryCode = value
                    DirtyFields("FlexCategoryCode") = "FlexCategoryCode"
                    AssignmentParams.Item("@param_FlexCategoryCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ABCSaleQty is a Double stored as given. This class does no classification based on it.
    ''' </summary>
    Public Property ABCSaleQty As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_ABCSaleQty
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ABCSaleQty") Then
                    Throw New ExpressionFoundException("ABCSaleQty")
                Else
                    m_ABCSaleQty = value
                    DirtyFields("ABCSaleQty") = "ABCSaleQty"
                    AssignmentParams.Item("@param_ABCSaleQty") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ABCSaleValue is stored independently of ABCSaleQty and SalePrice.
    ''' </summary>
    Public Property ABCSaleValue As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_ABCSaleValue
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ABCSaleValue") Then
                    Throw New ExpressionFoundException("ABCSaleValue")
                Else
                    m_ABCSaleValue = value
                    DirtyFields("ABCSaleValue") = "ABCSaleValue"
                    AssignmentParams.Item("@param_ABCSaleValue") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConvertionFactor and ConvertionUnitDesc are spelled "Convertion", while ConversionCaseLot is
    ''' spelled "Conversion". A key passed to SetProperties or GetProperties must use the spelling
    ''' of the property it names.
    ''' </summary>
    Public Property ConvertionFactor As [Integer]
        Get
            ' The IsAffected test protects this getter in the same way as every other one, so a
            ' GetProperties key of "ConvertionFactor" can surface NoCurrentProductException inside
            ' TargetInvocationException.
            If Not Me.IsAffected Then
                Return m_ConvertionFactor
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConvertionFactor") Then
                    Throw New ExpressionFoundException("ConvertionFactor")
                Else
                    m_ConvertionFactor = value
                    DirtyFields("ConvertionFactor") = "ConvertionFactor"
                    ' The Integer is recorded boxed, so a factor set to 12 is recorded as the
                    ' Integer 12.
                    AssignmentParams.Item("@param_ConvertionFactor") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConvertionUnitDesc uses the "Convertion" spelling. A key spelled "ConversionUnitDesc" is not
    ''' found by GetProperties.
    ''' </summary>
    Public Property ConvertionUnitDesc As [String]
        Get
            If Not Me.IsAffected Then
                Return m_ConvertionUnitDesc
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConvertionUnitDesc") Then
                    Throw New ExpressionFoundException("ConvertionUnitDesc")
                Else
                    m_ConvertionUnitDesc = value
                    DirtyFields("ConvertionUnitDesc") = "ConvertionUnitDesc"
                    AssignmentParams.Item("@param_ConvertionUnitDesc") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionId is an Integer stored with no check against any other record.
    ''' </summary>
    Public Property TransactionId As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_TransactionId
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionId") Then
                    Throw New ExpressionFoundException("TransactionId")
                Else
                    m_TransactionId = value
                    DirtyFields("TransactionId") = "TransactionId"
                    AssignmentParams.Item("@param_TransactionId") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SoldProductId returns 0 on a fresh object when its column was null.
    ''' </summary>
    Public Property SoldProductId As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_SoldProductId
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SoldProductId") Then
                    Throw New ExpressionFoundException("SoldProductId")
                Else
                    m_SoldProductId = value
                    DirtyFields("SoldProductId") = "SoldProductId"
                    AssignmentParams.Item("@param_SoldProductId") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' WantedBookId is independent of BatchStockForWantedBook. Setting the id does not change the
    ''' flag.
    ''' </summary>
    Public Property WantedBookId As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_WantedBookId
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_WantedBookId") Then
                    Throw New ExpressionFoundException("WantedBookId")
                Else
                    m_WantedBookId = value
                    DirtyFields("WantedBookId") = "WantedBookId"
                    AssignmentParams.Item("@param_WantedBookId") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllId is separate from OrderAllId. Setting one marks only its own key dirty.
    ''' </summary>
    Public Property AllId As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_AllId
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllId") Then
                    Throw New ExpressionFoundException("AllId")
                Else
                    m_AllId = value
                    DirtyFields("AllId") = "AllId"
                    AssignmentParams.Item("@param_AllId") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BatchAndExpiryCompulsory is a flag only. Setting it to True does not check that
    ''' BatchDescription or ExpiryDate hold values.
    ''' </summary>
    Public Property BatchAndExpiryCompulsory As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_BatchAndExpiryCompulsory
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchAndExpiryCompulsory") Then
                    Throw New ExpressionFoundException("BatchAndExpiryCompulsory")
                Else
                    m_BatchAndExpiryCompulsory = value
                    DirtyFields("BatchAndExpiryCompulsory") = "BatchAndExpiryCompulsory"
                    AssignmentParams.Item("@param_BatchAndExpiryCompulsory") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    Public Property BatchStockForWantedBook As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_BatchStockForWantedBook
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BatchStockForWantedBook") Then
                    Throw New ExpressionFoundException("BatchStockForWantedBook")
                Else
                    m_BatchStockForWantedBook = value
                    DirtyFields("BatchStockForWantedBook") = "BatchStockForWantedBook"
                    AssignmentParams.Item("@param_BatchStockForWantedBook") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' UnitBasedBilling is a flag that no other setter in this class reads.
    ''' </summary>
    Public Property UnitBasedBilling As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_UnitBasedBilling
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_UnitBasedBilling") Then
                    Throw New ExpressionFoundException("UnitBasedBilling")
                Else
                    m_UnitBasedBilling = value
                    DirtyFields("UnitBasedBilling") = "UnitBasedBilling"
                    AssignmentParams.Item("@param_UnitBasedBilling") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DoNotCheckStock changes only its own flag. TotalStock is not checked by any setter here
    ''' either way.
    ''' </summary>
    Public Property DoNotCheckStock As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_DoNotCheckStock
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DoNotCheckStock") Then
                    Throw New ExpressionFoundException("DoNotCheckStock")
                Else
                    m_DoNotCheckStock = value
                    DirtyFields("DoNotCheckStock") = "DoNotCheckStock"
                    AssignmentParams.Item("@param_DoNotCheckStock") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AcceptRate records True or False and leaves every price unchanged.
    ''' </summary>
    Public Property AcceptRate As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_AcceptRate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AcceptRate") Then
                    Throw New ExpressionFoundException("AcceptRate")
                Else
                    m_AcceptRate = value
                    DirtyFields("AcceptRate") = "AcceptRate"
                    AssignmentParams.Item("@param_AcceptRate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PriceLevel is a Boolean, so a caller passing the number 2 with Option Strict Off stores
    ''' True.
    ''' </summary>
    Public Property PriceLevel As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_PriceLevel
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceLevel") Then
                    Throw New ExpressionFoundException("PriceLevel")
                Else
                    m_PriceLevel = value
                    DirtyFields("PriceLevel") = "PriceLevel"
                    AssignmentParams.Item("@param_PriceLevel") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' LastQuotePrice is stored independently of PurchasePrice and SalePrice.
    ''' </summary>
    Public Property LastQuotePrice As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_LastQuotePrice
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LastQuotePrice") Then
                    Throw New ExpressionFoundException("LastQuotePrice")
                Else
                    m_LastQuotePrice = value
                    DirtyFields("LastQuotePrice") = "LastQuotePrice"
                    AssignmentParams.Item("@param_LastQuotePrice") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PriceChange is stored as given and is not computed from the difference between any two
    ''' prices.
    ''' </summary>
    Public Property PriceChange As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_PriceChange
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PriceChange") Then
                    Throw New ExpressionFoundException("PriceChange")
                Else
                    m_PriceChange = value
                    DirtyFields("PriceChange") = "PriceChange"
                    AssignmentParams.Item("@param_PriceChange") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CommodityCode is text, so a code with leading zeros such as "007" keeps them.
    ''' </summary>
    Public Property CommodityCode As [String]
        Get
            If Not Me.IsAffected Then
                Return m_CommodityCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CommodityCode") Then
                    Throw New ExpressionFoundException("CommodityCode")
                Else
                    m_CommodityCode = value
                    DirtyFields("CommodityCode") = "CommodityCode"
                    AssignmentParams.Item("@param_CommodityCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' InstitutePrice is independent of SalePrice and MRP, and none of these setters reads another.
    ''' </summary>
    Public Property InstitutePrice As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_InstitutePrice
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_InstitutePrice") Then
                    Throw New ExpressionFoundException("InstitutePrice")
                Else
                    m_InstitutePrice = value
                    DirtyFields("InstitutePrice") = "InstitutePrice"
                    AssignmentParams.Item("@param_InstitutePrice") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CtrlOrDCtrlProduct is a flag that starts as False and records its Boolean as given.
    ''' </summary>
    Public Property CtrlOrDCtrlProduct As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_CtrlOrDCtrlProduct
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CtrlOrDCtrlProduct") Then
                    Throw New ExpressionFoundException("CtrlOrDCtrlProduct")
                Else
                    m_CtrlOrDCtrlProduct = value
                    DirtyFields("CtrlOrDCtrlProduct") = "CtrlOrDCtrlProduct"
                    AssignmentParams.Item("@param_CtrlOrDCtrlProduct") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ImportedDate can be set without IsImported, so a date may be present while the flag is
    ''' False.
    ''' </summary>
    Public Property ImportedDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ImportedDate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ImportedDate") Then
                    Throw New ExpressionFoundException("ImportedDate")
                Else
                    m_ImportedDate = value
                    DirtyFields("ImportedDate") = "ImportedDate"
                    AssignmentParams.Item("@param_ImportedDate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsImported changes only its own flag. ImportedDate and FileName are not filled in.
    ''' </summary>
    Public Property IsImported As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                Else
                    m_IsImported = value
                    DirtyFields("IsImported") = "IsImported"
                    AssignmentParams.Item("@param_IsImported") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The name is stored as text only. This property opens, checks or creates no file.
    ''' </summary>
    Public Property FileName As [String]
        Get
            If Not Me.IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                Else
                    m_FileName = value
                    DirtyFields("FileName") = "FileName"
                    AssignmentParams.Item("@param_FileName") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' LPName uses a capital "P", unlike LpPackageInformation, and each key must match its own
    ''' property's case.
    ''' </summary>
    Public Property LPName As [String]
        Get
            If Not Me.IsAffected Then
                Return m_LPName
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LPName") Then
                    Throw New ExpressionFoundException("LPName")
                Else
                    m_LPName = value
                    DirtyFields("LPName") = "LPName"
                    AssignmentParams.Item("@param_LPName") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' GodownNumber is an Integer with no range check, so 0 and negatives are accepted.
    ''' </summary>
    Public Property GodownNumber As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_GodownNumber
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_GodownNumber") Then
                    Throw New ExpressionFoundException("GodownNumber")
                Else
                    m_GodownNumber = value
                    DirtyFields("GodownNumber") = "GodownNumber"
                    AssignmentParams.Item("@param_GodownNumber") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreationDate is not stamped automatically. A new product keeps DateTime.MinValue here unless
    ''' a caller sets it.
    ''' </summary>
    Public Property CreationDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams.Item("@param_CreationDate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CreatedbyUser and ModifiedbyUser use a lowercase "by". GetProperties looks properties up
    ''' with case-sensitive matching, so a key spelled "CreatedByUser" is not found and raises
    ''' PropertyNotFoundException.
    ''' </summary>
    Public Property CreatedbyUser As [String]
        Get
            ' The getter returns the name as stored, which is Nothing on a fresh object when the
            ' column was null.
            If Not Me.IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    ' The parameter key "@param_CreatedbyUser" also keeps the lowercase "by", so a
                    ' SetProperties key of "Created by User" reaches it once its spaces are
                    ' removed.
                    AssignmentParams.Item("@param_CreatedbyUser") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changing other properties does not update ModifiedDate. It changes only when set directly or
    ''' read from a row.
    ''' </summary>
    Public Property ModifiedDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("@param_ModifiedDate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ModifiedbyUser has the same lowercase "by" as CreatedbyUser, and the two are set
    ''' independently.
    ''' </summary>
    Public Property ModifiedbyUser As [String]
        Get
            If Not Me.IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams.Item("@param_ModifiedbyUser") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because the property name starts with a lowercase letter, a GetProperties key of "IsActive"
    ''' does not match it.
    ''' </summary>
    Public Property isActive As [Byte]
        Get
            ' The getter returns the Byte number, so callers that treat it as a flag must decide
            ' how values other than 0 and 1 count.
            If Not Me.IsAffected Then
                Return m_isActive
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Byte)
            ' The setter takes a Byte, so a caller passing 256 from an Integer fails with
            ' OverflowException before this check runs.
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                Else
                    m_isActive = value
                    DirtyFields("isActive") = "isActive"
                    ' The value is recorded boxed as a Byte, not as a Boolean.
                    AssignmentParams.Item("@param_isActive") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllowExpiryClaim is independent of AllowExpiryReplacement. Setting one leaves the other
    ''' unchanged.
    ''' </summary>
    Public Property AllowExpiryClaim As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_AllowExpiryClaim
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowExpiryClaim") Then
                    Throw New ExpressionFoundException("AllowExpiryClaim")
                Else
                    m_AllowExpiryClaim = value
                    DirtyFields("AllowExpiryClaim") = "AllowExpiryClaim"
                    AssignmentParams.Item("@param_AllowExpiryClaim") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BrandCode is an Integer code, and it is independent of ManufacturerCode, which is a String.
    ''' </summary>
    Public Property BrandCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_BrandCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BrandCode") Then
                    Throw New ExpressionFoundException("BrandCode")
                Else
                    m_BrandCode = value
                    DirtyFields("BrandCode") = "BrandCode"
                    AssignmentParams.Item("@param_BrandCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Byte, so a caller passing 300 from an Integer fails with
    ''' OverflowException at the conversion, before this setter runs.
    ''' </summary>
    Public Property FreeSchemeBasedon As [Byte]
        Get
            If Not Me.IsAffected Then
                Return m_FreeSchemeBasedon
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_FreeSchemeBasedon") Then
                    Throw New ExpressionFoundException("FreeSchemeBasedon")
                Else
                    m_FreeSchemeBasedon = value
                    DirtyFields("FreeSchemeBasedon") = "FreeSchemeBasedon"
                    AssignmentParams.Item("@param_FreeSchemeBasedon") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DoNotCheckCostInBill records its Boolean and changes no price or cost member.
    ''' </summary>
    Public Property DoNotCheckCostInBill As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_DoNotCheckCostInBill
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DoNotCheckCostInBill") Then
                    Throw New ExpressionFoundException("DoNotCheckCostInBill")
                Else
                    m_DoNotCheckCostInBill = value
                    DirtyFields("DoNotCheckCostInBill") = "DoNotCheckCostInBill"
                    AssignmentParams.Item("@param_DoNotCheckCostInBill") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductGroupCode returns 0 on a fresh object when its column was null.
    ''' </summary>
    Public Property ProductGroupCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_ProductGroupCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductGroupCode") Then
                    Throw New ExpressionFoundException("ProductGroupCode")
                Else
                    m_ProductGroupCode = value
                    DirtyFields("ProductGroupCode") = "ProductGroupCode"
                    AssignmentParams.Item("@param_ProductGroupCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductStrengthCode is an Integer code that is stored and recorded with no check against
    ''' other codes.
    ''' </summary>
    Public Property ProductStrengthCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_ProductStrengthCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductStrengthCode") Then
                    Throw New ExpressionFoundException("ProductStrengthCode")
                Else
                    m_ProductStrengthCode = value
                    DirtyFields("ProductStrengthCode") = "ProductStrengthCode"
                    AssignmentParams.Item("@param_ProductStrengthCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PackingCode is independent of PackageId and PackageInformation. Each records its own
    ''' parameter.
    ''' </summary>
    Public Property PackingCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_PackingCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PackingCode") Then
                    Throw New ExpressionFoundException("PackingCode")
                Else
                    m_PackingCode = value
                    DirtyFields("PackingCode") = "PackingCode"
                    AssignmentParams.Item("@param_PackingCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ComputedMinStock is stored, not computed, in this class. It changes only when set or read.
    ''' </summary>
    Public Property ComputedMinStock As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_ComputedMinStock
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ComputedMinStock") Then
                    Throw New ExpressionFoundException("ComputedMinStock")
                Else
                    m_ComputedMinStock = value
                    DirtyFields("ComputedMinStock") = "ComputedMinStock"
                    AssignmentParams.Item("@param_ComputedMinStock") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ComputedMaxStock is not checked against ComputedMinStock, so a maximum below the minimum is
    ''' accepted.
    ''' </summary>
    Public Property ComputedMaxStock As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_ComputedMaxStock
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ComputedMaxStock") Then
                    Throw New ExpressionFoundException("ComputedMaxStock")
                Else
                    m_ComputedMaxStock = value
                    DirtyFields("ComputedMaxStock") = "ComputedMaxStock"
                    AssignmentParams.Item("@param_ComputedMaxStock") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductRemark is separate from Remarks. A GetProperties key of "Remark" finds neither of
    ''' them.
    ''' </summary>
    Public Property ProductRemark As [String]
        Get
            If Not Me.IsAffected Then
                Return m_ProductRemark
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductRemark") Then
                    Throw New ExpressionFoundException("ProductRemark")
                Else
                    m_ProductRemark = value
                    DirtyFields("ProductRemark") = "ProductRemark"
                    AssignmentParams.Item("@param_ProductRemark") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductDrugCode is an Integer, so a caller holding a code with leading zeros loses them on
    ''' conversion.
    ''' </summary>
    Public Property ProductDrugCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_ProductDrugCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDrugCode") Then
                    Throw New ExpressionFoundException("ProductDrugCode")
                Else
                    m_ProductDrugCode = value
                    DirtyFields("ProductDrugCode") = "ProductDrugCode"
                    AssignmentParams.Item("@param_ProductDrugCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' IsMatrixProduct is a flag only. Setting it does not require or fill any AttributeCount
    ''' value.
    ''' </summary>
    Public Property IsMatrixProduct As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_IsMatrixProduct
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsMatrixProduct") Then
                    Throw New ExpressionFoundException("IsMatrixProduct")
                Else
                    m_IsMatrixProduct = value
                    DirtyFields("IsMatrixProduct") = "IsMatrixProduct"
                    AssignmentParams.Item("@param_IsMatrixProduct") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    Public Property AttributeCount1 As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_AttributeCount1
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AttributeCount1") Then
                    Throw New ExpressionFoundException("AttributeCount1")
                Else
                    m_AttributeCount1 = value
                    DirtyFields("AttributeCount1") = "AttributeCount1"
                    AssignmentParams.Item("@param_AttributeCount1") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AttributeCount2 accepts any Integer, negatives included, because no range is checked.
    ''' </summary>
    Public Property AttributeCount2 As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_AttributeCount2
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AttributeCount2") Then
                    Throw New ExpressionFoundException("AttributeCount2")
                Else
                    m_AttributeCount2 = value
                    DirtyFields("AttributeCount2") = "AttributeCount2"
                    AssignmentParams.Item("@param_AttributeCount2") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AttributeCount3 is independent of the other four counts. Setting it marks only its own key
    ''' dirty.
    ''' </summary>
    Public Property AttributeCount3 As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_AttributeCount3
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AttributeCount3") Then
                    Throw New ExpressionFoundException("AttributeCount3")
                Else
                    m_AttributeCount3 = value
                    DirtyFields("AttributeCount3") = "AttributeCount3"
                    AssignmentParams.Item("@param_AttributeCount3") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AttributeCount4 returns 0 on a fresh object when its column was null.
    ''' </summary>
    Public Property AttributeCount4 As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_AttributeCount4
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AttributeCount4") Then
                    Throw New ExpressionFoundException("AttributeCount4")
                Else
                    m_AttributeCount4 = value
                    DirtyFields("AttributeCount4") = "AttributeCount4"
                    AssignmentParams.Item("@param_AttributeCount4") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AttributeCount5 is the last of the five counts. A sixth would need its own member, property
    ''' and read step, because there is no array.
    ''' </summary>
    Public Property AttributeCount5 As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_AttributeCount5
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AttributeCount5") Then
                    Throw New ExpressionFoundException("AttributeCount5")
                Else
                    m_AttributeCount5 = value
                    DirtyFields("AttributeCount5") = "AttributeCount5"
                    AssignmentParams.Item("@param_AttributeCount5") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DefaultDiscountPercentage has no range check, so 150 or -5 is stored and recorded as given.
    ''' </summary>
    Public Property DefaultDiscountPercentage As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_DefaultDiscountPercentage
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultDiscountPercentage") Then
                    Throw New ExpressionFoundException("DefaultDiscountPercentage")
                Else
                    m_DefaultDiscountPercentage = value
                    DirtyFields("DefaultDiscountPercentage") = "DefaultDiscountPercentage"
                    AssignmentParams.Item("@param_DefaultDiscountPercentage") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The key "DonotPrintBarcode" has a lowercase "not". GetProperties needs that exact case, so
    ''' "DoNotPrintBarcode" raises PropertyNotFoundException.
    ''' </summary>
    Public Property DonotPrintBarcode As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_DonotPrintBarcode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_DonotPrintBarcode") Then
                    Throw New ExpressionFoundException("DonotPrintBarcode")
                Else
                    m_DonotPrintBarcode = value
                    DirtyFields("DonotPrintBarcode") = "DonotPrintBarcode"
                    AssignmentParams.Item("@param_DonotPrintBarcode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductLevelDiscount is a flag that no discount setter here consults.
    ''' </summary>
    Public Property ProductLevelDiscount As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_ProductLevelDiscount
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductLevelDiscount") Then
                    Throw New ExpressionFoundException("ProductLevelDiscount")
                Else
                    m_ProductLevelDiscount = value
                    DirtyFields("ProductLevelDiscount") = "ProductLevelDiscount"
                    AssignmentParams.Item("@param_ProductLevelDiscount") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Markup is stored as given and is not applied to SalePrice.
    ''' </summary>
    Public Property Markup As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_Markup
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Markup") Then
                    Throw New ExpressionFoundException("Markup")
                Else
                    m_Markup = value
                    DirtyFields("Markup") = "Markup"
                    AssignmentParams.Item("@param_Markup") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MarkDown has a capital "D", so a GetProperties key of "Markdown" is not found.
    ''' </summary>
    Public Property MarkDown As [Double]
        Get
            If Not Me.IsAffected Then
                Return m_MarkDown
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MarkDown") Then
                    Throw New ExpressionFoundException("MarkDown")
                Else
                    m_MarkDown = value
                    DirtyFields("MarkDown") = "MarkDown"
                    AssignmentParams.Item("@param_MarkDown") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReworkSalePrice is a flag only. Setting it to True does not recompute SalePrice.
    ''' </summary>
    Public Property ReworkSalePrice As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_ReworkSalePrice
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReworkSalePrice") Then
                    Throw New ExpressionFoundException("ReworkSalePrice")
                Else
                    m_ReworkSalePrice = value
                    DirtyFields("ReworkSalePrice") = "ReworkSalePrice"
                    AssignmentParams.Item("@param_ReworkSalePrice") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MultipleInput records True or False and affects no other member here.
    ''' </summary>
    Public Property MultipleInput As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_MultipleInput
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_MultipleInput") Then
                    Throw New ExpressionFoundException("MultipleInput")
                Else
                    m_MultipleInput = value
                    DirtyFields("MultipleInput") = "MultipleInput"
                    AssignmentParams.Item("@param_MultipleInput") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' LpPackageInformation has a lowercase "p", so a key of "LPPackageInformation" is not found,
    ''' while LPName uses a capital "P".
    ''' </summary>
    Public Property LpPackageInformation As [String]
        Get
            If Not Me.IsAffected Then
                Return m_LpPackageInformation
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_LpPackageInformation") Then
                    Throw New ExpressionFoundException("LpPackageInformation")
                Else
                    m_LpPackageInformation = value
                    DirtyFields("LpPackageInformation") = "LpPackageInformation"
                    AssignmentParams.Item("@param_LpPackageInformation") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllowNegativeStock changes only its own flag, and no stock setter here reads it.
    ''' </summary>
    Public Property AllowNegativeStock As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_AllowNegativeStock
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowNegativeStock") Then
                    Throw New ExpressionFoundException("AllowNegativeStock")
                Else
                    m_AllowNegativeStock = value
                    DirtyFields("AllowNegativeStock") = "AllowNegativeStock"
                    AssignmentParams.Item("@param_AllowNegativeStock") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderDate keeps the time of day it was given, because nothing here truncates it to the date.
    ''' </summary>
    Public Property OrderDate As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_OrderDate
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderDate") Then
                    Throw New ExpressionFoundException("OrderDate")
                Else
                    m_OrderDate = value
                    DirtyFields("OrderDate") = "OrderDate"
                    AssignmentParams.Item("@param_OrderDate") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OrderTime is a full DateTime, so setting it records a date part as well. A time-only value
    ''' that arrives as TimeSpan cannot be converted to it.
    ''' </summary>
    Public Property OrderTime As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_OrderTime
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As DateTime)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrderTime") Then
                    Throw New ExpressionFoundException("OrderTime")
                Else
                    m_OrderTime = value
                    DirtyFields("OrderTime") = "OrderTime"
                    AssignmentParams.Item("@param_OrderTime") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RateGroupCode returns 0 on a fresh object when its column was null.
    ''' </summary>
    Public Property RateGroupCode As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_RateGroupCode
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_RateGroupCode") Then
                    Throw New ExpressionFoundException("RateGroupCode")
                Else
                    m_RateGroupCode = value
                    DirtyFields("RateGroupCode") = "RateGroupCode"
                    AssignmentParams.Item("@param_RateGroupCode") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ConversionCaseLot is an Integer, so a case lot of 12.5 passed by a caller with Option Strict
    ''' Off becomes 12.
    ''' </summary>
    Public Property ConversionCaseLot As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_ConversionCaseLot
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ConversionCaseLot") Then
                    Throw New ExpressionFoundException("ConversionCaseLot")
                Else
                    m_ConversionCaseLot = value
                    DirtyFields("ConversionCaseLot") = "ConversionCaseLot"
                    AssignmentParams.Item("@param_ConversionCaseLot") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ShippingLot is text, so a lot given as a number is recorded as its string form only if the
    ''' caller converts it first.
    ''' </summary>
    Public Property ShippingLot As [String]
        Get
            If Not Me.IsAffected Then
                Return m_ShippingLot
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShippingLot") Then
                    Throw New ExpressionFoundException("ShippingLot")
                Else
                    m_ShippingLot = value
                    DirtyFields("ShippingLot") = "ShippingLot"
                    AssignmentParams.Item("@param_ShippingLot") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' AllowExpiryReplacement is independent of AllowExpiryClaim and NoOfMonthExpiryAllowed.
    ''' </summary>
    Public Property AllowExpiryReplacement As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_AllowExpiryReplacement
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_AllowExpiryReplacement") Then
                    Throw New ExpressionFoundException("AllowExpiryReplacement")
                Else
                    m_AllowExpiryReplacement = value
                    DirtyFields("AllowExpiryReplacement") = "AllowExpiryReplacement"
                    AssignmentParams.Item("@param_AllowExpiryReplacement") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' NoOfMonthExpiryAllowed is not used to validate ExpiryDate here. It is stored and recorded as
    ''' given.
    ''' </summary>
    Public Property NoOfMonthExpiryAllowed As [Integer]
        Get
            If Not Me.IsAffected Then
                Return m_NoOfMonthExpiryAllowed
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_NoOfMonthExpiryAllowed") Then
                    Throw New ExpressionFoundException("NoOfMonthExpiryAllowed")
                Else
                    m_NoOfMonthExpiryAllowed = value
                    DirtyFields("NoOfMonthExpiryAllowed") = "NoOfMonthExpiryAllowed"
                    AssignmentParams.Item("@param_NoOfMonthExpiryAllowed") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ProductDiscountEligibility is the last property in this pattern. A new column needs a
    ''' member, a property like this one and a read step in SetFieldValuesToFieldMembers, or its
    ''' member stays at the default after every load.
    ''' </summary>
    Public Property ProductDiscountEligibility As [Boolean]
        Get
            If Not Me.IsAffected Then
                Return m_ProductDiscountEligibility
            Else
                Throw New NoCurrentProductException()
            End If
        End Get
        Set(value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ProductDiscountEligibility") Then
                    Throw New ExpressionFoundException("ProductDiscountEligibility")
                Else
                    m_ProductDiscountEligibility = value
                    DirtyFields("ProductDiscountEligibility") = "ProductDiscountEligibility"
                    AssignmentParams.Item("@param_ProductDiscountEligibility") = value
                End If
            Else
                Throw New NoCurrentProductException()
            End If
        End Set
    End Property


    ''' <summary>
    ''' This constructor creates a wrapper bound to the given connection and to the optional
    ''' transaction. The transaction defaults to Nothing and is handed to the base constructor as
    ''' given.
    ''' </summary>
    Protected Sub New(Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing)
        ' Table is assigned only after the base constructor returns. Any work done inside
        ' MyBase.New therefore runs before Table holds "Products".
        MyBase.New(Connection, Transaction)
        ' The members read in SetFieldValuesToFieldMembers are named after columns of this table.
        ' Derived classes that use Table see this value only after this line has run.
        Table = "Products"
    End Sub

    ''' <summary>
    ''' Condition, connection, transaction and IsLockRequired are all passed to the base constructor
    ''' unchanged, and IsLockRequired defaults to False. As with the other constructor, Table is set
    ''' only after the base constructor has finished.
    ''' </summary>
    Protected Sub New(Condition As String, Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean = False)
        ' Visual Basic requires MyBase.New to be the first statement of a constructor, which is
        ' why Table cannot be assigned before it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors assign the same table name, so a change here must also be made in the
        ' other constructor.
        Table = "Products"
    End Sub

    ''' <summary>
    ''' This method copies the current row of the reader into the members without marking anything
    ''' dirty or recording any parameter. The reader must already be positioned on a row. Every
    ''' column named below must be present in the result set, because GetOrdinal raises
    ''' IndexOutOfRangeException for a name it cannot find. The columns may appear in any order,
    ''' since each one is looked up by name, once for the null test and once for the value. A
    ''' derived class that overrides this method without calling the base version leaves all of
    ''' these members unset. Assigning the Object from GetValue straight to typed members compiles
    ''' only with Option Strict Off, and each conversion happens at run time.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
        ' If any step fails, the read stops at that column. Members handled before it already hold
        ' the new row's values, while members after it keep their previous values.
        Try
            ' A null column leaves its member unchanged rather than resetting it. Suppose the same
            ' object reads a row with ProductName "A" and then a row where ProductName is null.
            ' ProductName is still "A" after the second read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
                ' The Object is converted to Integer at run time. A decimal 2.5 becomes 2 and a
                ' decimal 3.5 becomes 4, because Visual Basic rounds halves to the even number. A
                ' value outside the Integer range raises OverflowException.
                m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            End If
            ' The IsDBNull test is what keeps DBNull.Value out of the runtime conversion. Without
            ' it, converting DBNull to String would raise InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then
                ' The Object is converted to String at run time, so a numeric column would arrive
                ' as its text form, for example 42 becomes "42".
                m_ProductName = Reader.GetValue(Reader.GetOrdinal("ProductName"))
            End If
            ' GetOrdinal runs twice for DivisionCode, once for the null test and once for the
            ' value, and both calls must find the same name.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            End If
            ' ManufacturerCode is read as text. A numeric column value arrives in its string form.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
                m_ManufacturerCode = Reader.GetValue(Reader.GetOrdinal("ManufacturerCode"))
            End If
            ' A null SupplierCode leaves the previous supplier code in the member.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            End If
            ' AlternateSupplierCodes is copied as one string, with no splitting during the read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateSupplierCodes")) Then
                m_AlternateSupplierCodes = Reader.GetValue(Reader.GetOrdinal("AlternateSupplierCodes"))
            End If
            ' AlternateProductCode is read as text, so a code with leading zeros keeps them when
            ' the column is a character type.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateProductCode")) Then
                m_AlternateProductCode = Reader.GetValue(Reader.GetOrdinal("AlternateProductCode"))
            End If
            ' UniversalProductCode converts to Integer, so a column value beyond 2147483647 stops
            ' the read here with OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UniversalProductCode")) Then
                m_UniversalProductCode = Reader.GetValue(Reader.GetOrdinal("UniversalProductCode"))
            End If
            ' BookProductCode converts to Integer in the same way, and a decimal 7.5 becomes 8
            ' because halves round to even.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BookProductCode")) Then
                m_BookProductCode = Reader.GetValue(Reader.GetOrdinal("BookProductCode"))
            End If
            ' OldCode is copied as text when the column holds a value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
                m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            End If
            ' ProtectedProducts converts to Boolean, so a bit column 1 becomes True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProtectedProducts")) Then
                ' The Object is converted to Boolean at run time. A numeric 0 becomes False and
                ' any other number becomes True. The strings "True" and "False" are parsed, and
                ' any other string raises InvalidCastException.
                m_ProtectedProducts = Reader.GetValue(Reader.GetOrdinal("ProtectedProducts"))
            End If
            ' ProductFullName is read separately from ProductName, and a null here leaves the
            ' earlier full name in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductFullName")) Then
                m_ProductFullName = Reader.GetValue(Reader.GetOrdinal("ProductFullName"))
            End If
            ' UnitOfMeasure converts to Integer. A column holding 3.0 as a decimal becomes 3.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitOfMeasure")) Then
                m_UnitOfMeasure = Reader.GetValue(Reader.GetOrdinal("UnitOfMeasure"))
            End If
            ' UnitDescription is copied as text, and a null column keeps the previous description.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitDescription")) Then
                m_UnitDescription = Reader.GetValue(Reader.GetOrdinal("UnitDescription"))
            End If
            ' BulkDescription is read as text only when the column is not null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkDescription")) Then
                m_BulkDescription = Reader.GetValue(Reader.GetOrdinal("BulkDescription"))
            End If
            ' BarCodeDescription is copied as read, with no format check.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BarCodeDescription")) Then
                m_BarCodeDescription = Reader.GetValue(Reader.GetOrdinal("BarCodeDescription"))
            End If
            ' PackageInformation is read as text, independently of PackageId.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageInformation")) Then
                m_PackageInformation = Reader.GetValue(Reader.GetOrdinal("PackageInformation"))
            End If
            ' PackageId converts to Integer, so a value outside the Integer range stops the read
            ' with OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then
                m_PackageId = Reader.GetValue(Reader.GetOrdinal("PackageId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Weight")) Then
                ' The Object is converted to Double at run time. A decimal 12.50 becomes 12.5, and
                ' digits beyond what a Double can hold are rounded away.
                m_Weight = Reader.GetValue(Reader.GetOrdinal("Weight"))
            End If
            ' AllowFractions converts to Boolean, so a 0 becomes False and 1 becomes True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowFractions")) Then
                m_AllowFractions = Reader.GetValue(Reader.GetOrdinal("AllowFractions"))
            End If
            ' MinimumStockLevel converts to Double, and a decimal 10.25 becomes 10.25.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MinimumStockLevel")) Then
                m_MinimumStockLevel = Reader.GetValue(Reader.GetOrdinal("MinimumStockLevel"))
            End If
            ' MaximumStockLevel converts to Double without any check against the minimum just
            ' read.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaximumStockLevel")) Then
                m_MaximumStockLevel = Reader.GetValue(Reader.GetOrdinal("MaximumStockLevel"))
            End If
            ' ReorderLevel is read as a Double, with null leaving the earlier level.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReorderLevel")) Then
                m_ReorderLevel = Reader.GetValue(Reader.GetOrdinal("ReorderLevel"))
            End If
            ' MinMaxRatio converts to Double. A string column such as "1.5" would be parsed using
            ' the current culture.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MinMaxRatio")) Then
                m_MinMaxRatio = Reader.GetValue(Reader.GetOrdinal("MinMaxRatio"))
            End If
            ' AutoMinMaxRatio is read into its own member, separate from MinMaxRatio.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoMinMaxRatio")) Then
                m_AutoMinMaxRatio = Reader.GetValue(Reader.GetOrdinal("AutoMinMaxRatio"))
            End If
            ' ScheduleCode converts to Integer, so a decimal 4.5 becomes 4 because halves round to
            ' even.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleCode")) Then
                m_ScheduleCode = Reader.GetValue(Reader.GetOrdinal("ScheduleCode"))
            End If
            ' RopRatio is read as a Double, with null leaving the previous ratio.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RopRatio")) Then
                m_RopRatio = Reader.GetValue(Reader.GetOrdinal("RopRatio"))
            End If
            ' MRP converts to Double, so a decimal 99.999999999999999 can come out as 100.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
                m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            End If
            ' PurchasePrice converts to Double in the same way as MRP.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
                m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            End If
            ' PurchaseUnit is read as a Double, so fractional units such as 0.5 are kept.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
                m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
            End If
            ' PurchaseTaxCode converts to Integer, and a column beyond the Integer range overflows
            ' here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
                m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            End If
            ' AllowDirectInward converts to Boolean. Any non-zero number counts as True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowDirectInward")) Then
                m_AllowDirectInward = Reader.GetValue(Reader.GetOrdinal("AllowDirectInward"))
            End If
            ' SalePrice converts to Double. A null column keeps the earlier price, which can be
            ' stale after reading a different row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
                m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            End If
            ' SaleUnit is read as a Double, separately from PurchaseUnit.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
                m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
            End If
            ' SalesTaxCode converts to Integer in the same way as PurchaseTaxCode.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
                m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            End If
            ' StockReceived is read as a Double, with no addition into TotalStock.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockReceived")) Then
                m_StockReceived = Reader.GetValue(Reader.GetOrdinal("StockReceived"))
            End If
            ' TotalStock converts to Double, so a negative stored total is read as negative.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalStock")) Then
                m_TotalStock = Reader.GetValue(Reader.GetOrdinal("TotalStock"))
            End If
            ' StockType converts to Short, so only -32768 to 32767 pass this step.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockType")) Then
                ' The conversion to Short raises OverflowException for a value such as 40000.
                m_StockType = Reader.GetValue(Reader.GetOrdinal("StockType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockCheckDate")) Then
                ' A DateTime value from the reader is assigned directly, while a string value
                ' would be parsed as a date at run time.
                m_StockCheckDate = Reader.GetValue(Reader.GetOrdinal("StockCheckDate"))
            End If
            ' StockAdjustmentDate converts to DateTime, and a null column keeps the previous date
            ' or DateTime.MinValue.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockAdjustmentDate")) Then
                m_StockAdjustmentDate = Reader.GetValue(Reader.GetOrdinal("StockAdjustmentDate"))
            End If
            ' Remarks is copied as text when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If
            ' CostCentre converts to Integer, and a decimal 2.5 becomes 2.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CostCentre")) Then
                m_CostCentre = Reader.GetValue(Reader.GetOrdinal("CostCentre"))
            End If
            ' ProductType is read as an Integer with the same rounding and overflow rules as the
            ' other Integer columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductType")) Then
                m_ProductType = Reader.GetValue(Reader.GetOrdinal("ProductType"))
            End If
            ' TaxAmount converts to Double, separately from TotalTax.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
                m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            End If
            ' TaxId converts to Integer when the column is not null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxId")) Then
                m_TaxId = Reader.GetValue(Reader.GetOrdinal("TaxId"))
            End If
            ' ResaleTaxApplicable converts to Boolean. A string column "True" is parsed, and "Yes"
            ' raises InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ResaleTaxApplicable")) Then
                m_ResaleTaxApplicable = Reader.GetValue(Reader.GetOrdinal("ResaleTaxApplicable"))
            End If
            ' CstOtherTax is read as text even when the column is numeric, so 4 becomes "4".
            If Not Reader.IsDBNull(Reader.GetOrdinal("CstOtherTax")) Then
                m_CstOtherTax = Reader.GetValue(Reader.GetOrdinal("CstOtherTax"))
            End If
            ' TotalTax converts to Double and is not checked against TaxAmount.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then
                m_TotalTax = Reader.GetValue(Reader.GetOrdinal("TotalTax"))
            End If
            ' ItemCost is read as a Double with no derivation from other columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
                m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
            End If
            ' ExpiryDate converts to DateTime, and a null column leaves the earlier expiry in
            ' place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
                m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            End If
            ' BatchDescription is copied as text when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
                m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            End If
            ' FreeScheme converts to Boolean, so a 0 becomes False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeScheme")) Then
                m_FreeScheme = Reader.GetValue(Reader.GetOrdinal("FreeScheme"))
            End If
            ' CashDiscountEligibility is read as a Boolean, separately from
            ' ProductDiscountEligibility.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashDiscountEligibility")) Then
                m_CashDiscountEligibility = Reader.GetValue(Reader.GetOrdinal("CashDiscountEligibility"))
            End If
            ' DiscountPerAllowInBill converts to Double with no range check.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPerAllowInBill")) Then
                m_DiscountPerAllowInBill = Reader.GetValue(Reader.GetOrdinal("DiscountPerAllowInBill"))
            End If
            ' Discount converts to Double, so a decimal 5.125 is read as 5.125.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Discount")) Then
                m_Discount = Reader.GetValue(Reader.GetOrdinal("Discount"))
            End If
            ' TotalAmount is read as stored. The columns read before it are not summed into it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = Reader.GetValue(Reader.GetOrdinal("TotalAmount"))
            End If
            ' StandardMargin converts to Double when the column is not null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StandardMargin")) Then
                m_StandardMargin = Reader.GetValue(Reader.GetOrdinal("StandardMargin"))
            End If
            ' Margin is read into its own member, independently of StandardMargin.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
                m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
            End If
            ' MarginId converts to Integer with the usual overflow rule.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarginId")) Then
                m_MarginId = Reader.GetValue(Reader.GetOrdinal("MarginId"))
            End If
            ' ExpectedMargin converts to Double, keeping a negative sign if stored.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpectedMargin")) Then
                m_ExpectedMargin = Reader.GetValue(Reader.GetOrdinal("ExpectedMargin"))
            End If
            ' SurchargeBeforeTax is read as a Double only.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then
                m_SurchargeBeforeTax = Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax"))
            End If
            ' SurchargeAfterTax is read as a Double, separately from SurchargeBeforeTax.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then
                m_SurchargeAfterTax = Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax"))
            End If
            ' TempOrderNo converts to Integer, and a null leaves the previous number.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempOrderNo")) Then
                m_TempOrderNo = Reader.GetValue(Reader.GetOrdinal("TempOrderNo"))
            End If
            ' TempOrderDate converts to DateTime when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempOrderDate")) Then
                m_TempOrderDate = Reader.GetValue(Reader.GetOrdinal("TempOrderDate"))
            End If
            ' OrderUnit is read as a Double, so fractions are kept.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderUnit")) Then
                m_OrderUnit = Reader.GetValue(Reader.GetOrdinal("OrderUnit"))
            End If
            ' OrderQuantity converts to Double, separately from CalculateOrderQty.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then
                m_OrderQuantity = Reader.GetValue(Reader.GetOrdinal("OrderQuantity"))
            End If
            ' MarkForOrder converts to Boolean, so any non-zero number is True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkForOrder")) Then
                m_MarkForOrder = Reader.GetValue(Reader.GetOrdinal("MarkForOrder"))
            End If
            ' OrderAllId converts to Integer when the column holds a value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderAllId")) Then
                m_OrderAllId = Reader.GetValue(Reader.GetOrdinal("OrderAllId"))
            End If
            ' CalculateOrderQty is read as stored and is not computed here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CalculateOrderQty")) Then
                m_CalculateOrderQty = Reader.GetValue(Reader.GetOrdinal("CalculateOrderQty"))
            End If
            ' SubLocation is copied as text.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
                m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
            End If
            ' CategoryCode is read as text, so a numeric column becomes its string form.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) Then
                m_CategoryCode = Reader.GetValue(Reader.GetOrdinal("CategoryCode"))
            End If
            ' SubCategory is copied as text, independently of CategoryCode.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubCategory")) Then
                m_SubCategory = Reader.GetValue(Reader.GetOrdinal("SubCategory"))
            End If
            ' FlexCategoryCode converts to Integer with the usual overflow rule.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FlexCategoryCode")) Then
                m_FlexCategoryCode = Reader.GetValue(Reader.GetOrdinal("FlexCategoryCode"))
            End If
            ' ABCSaleQty converts to Double when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ABCSaleQty")) Then
                m_ABCSaleQty = Reader.GetValue(Reader.GetOrdinal("ABCSaleQty"))
            End If
            ' ABCSaleValue converts to Double, separately from ABCSaleQty.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ABCSaleValue")) Then
                m_ABCSaleValue = Reader.GetValue(Reader.GetOrdinal("ABCSaleValue"))
            End If
            ' The column name uses the "Convertion" spelling, so the result set has to spell it
            ' that way or GetOrdinal fails.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvertionFactor")) Then
                m_ConvertionFactor = Reader.GetValue(Reader.GetOrdinal("ConvertionFactor"))
            End If
            ' ConvertionUnitDesc is copied as text, with the same spelling rule for its column
            ' name.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConvertionUnitDesc")) Then
                m_ConvertionUnitDesc = Reader.GetValue(Reader.GetOrdinal("ConvertionUnitDesc"))
            End If
            ' TransactionId converts to Integer, and a null keeps the earlier id.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionId")) Then
                m_TransactionId = Reader.GetValue(Reader.GetOrdinal("TransactionId"))
            End If
            ' SoldProductId converts to Integer when the column holds a value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SoldProductId")) Then
                m_SoldProductId = Reader.GetValue(Reader.GetOrdinal("SoldProductId"))
            End If
            ' WantedBookId converts to Integer with the usual rounding and overflow rules.
            If Not Reader.IsDBNull(Reader.GetOrdinal("WantedBookId")) Then
                m_WantedBookId = Reader.GetValue(Reader.GetOrdinal("WantedBookId"))
            End If
            ' AllId converts to Integer, separately from OrderAllId.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllId")) Then
                m_AllId = Reader.GetValue(Reader.GetOrdinal("AllId"))
            End If
            ' BatchAndExpiryCompulsory converts to Boolean, and no check of the batch or expiry
            ' values follows.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchAndExpiryCompulsory")) Then
                m_BatchAndExpiryCompulsory = Reader.GetValue(Reader.GetOrdinal("BatchAndExpiryCompulsory"))
            End If
            ' BatchStockForWantedBook converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchStockForWantedBook")) Then
                m_BatchStockForWantedBook = Reader.GetValue(Reader.GetOrdinal("BatchStockForWantedBook"))
            End If
            ' UnitBasedBilling converts to Boolean, so a 0 becomes False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitBasedBilling")) Then
                m_UnitBasedBilling = Reader.GetValue(Reader.GetOrdinal("UnitBasedBilling"))
            End If
            ' DoNotCheckStock converts to Boolean when the column holds a value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DoNotCheckStock")) Then
                m_DoNotCheckStock = Reader.GetValue(Reader.GetOrdinal("DoNotCheckStock"))
            End If
            ' AcceptRate converts to Boolean, so any non-zero number becomes True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptRate")) Then
                m_AcceptRate = Reader.GetValue(Reader.GetOrdinal("AcceptRate"))
            End If
            ' PriceLevel converts to Boolean even if the column holds a larger number, so 3
            ' becomes True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) Then
                m_PriceLevel = Reader.GetValue(Reader.GetOrdinal("PriceLevel"))
            End If
            ' LastQuotePrice converts to Double when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastQuotePrice")) Then
                m_LastQuotePrice = Reader.GetValue(Reader.GetOrdinal("LastQuotePrice"))
            End If
            ' PriceChange converts to Double and is read as stored.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceChange")) Then
                m_PriceChange = Reader.GetValue(Reader.GetOrdinal("PriceChange"))
            End If
            ' CommodityCode is copied as text.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CommodityCode")) Then
                m_CommodityCode = Reader.GetValue(Reader.GetOrdinal("CommodityCode"))
            End If
            ' InstitutePrice converts to Double, separately from SalePrice.
            If Not Reader.IsDBNull(Reader.GetOrdinal("InstitutePrice")) Then
                m_InstitutePrice = Reader.GetValue(Reader.GetOrdinal("InstitutePrice"))
            End If
            ' CtrlOrDCtrlProduct converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CtrlOrDCtrlProduct")) Then
                m_CtrlOrDCtrlProduct = Reader.GetValue(Reader.GetOrdinal("CtrlOrDCtrlProduct"))
            End If
            ' ImportedDate converts to DateTime, and a null leaves DateTime.MinValue on a fresh
            ' object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) Then
                m_ImportedDate = Reader.GetValue(Reader.GetOrdinal("ImportedDate"))
            End If
            ' IsImported converts to Boolean independently of ImportedDate.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
                m_IsImported = Reader.GetValue(Reader.GetOrdinal("IsImported"))
            End If
            ' FileName is copied as text only.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
                m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))
            End If
            ' LPName is read as text, and the column name must match the capital "P".
            If Not Reader.IsDBNull(Reader.GetOrdinal("LPName")) Then
                m_LPName = Reader.GetValue(Reader.GetOrdinal("LPName"))
            End If
            ' GodownNumber converts to Integer when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GodownNumber")) Then
                m_GodownNumber = Reader.GetValue(Reader.GetOrdinal("GodownNumber"))
            End If
            ' CreationDate converts to DateTime when the column holds a value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            ' The column name "CreatedbyUser" with its lowercase "by" must appear exactly this way
            ' in the result set for GetOrdinal to find it, unless the provider matches names
            ' regardless of case.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            ' ModifiedDate converts to DateTime, and a null leaves the previous value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            ' ModifiedbyUser is copied as text when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                ' The conversion to Byte raises OverflowException for 256 or for -1.
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If
            ' AllowExpiryClaim converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryClaim")) Then
                m_AllowExpiryClaim = Reader.GetValue(Reader.GetOrdinal("AllowExpiryClaim"))
            End If
            ' BrandCode converts to Integer with the usual overflow rule.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BrandCode")) Then
                m_BrandCode = Reader.GetValue(Reader.GetOrdinal("BrandCode"))
            End If
            ' FreeSchemeBasedon converts to Byte, so 256 or a negative number raises
            ' OverflowException here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeBasedon")) Then
                m_FreeSchemeBasedon = Reader.GetValue(Reader.GetOrdinal("FreeSchemeBasedon"))
            End If
            ' DoNotCheckCostInBill converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DoNotCheckCostInBill")) Then
                m_DoNotCheckCostInBill = Reader.GetValue(Reader.GetOrdinal("DoNotCheckCostInBill"))
            End If
            ' ProductGroupCode converts to Integer, and a null keeps the earlier code.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductGroupCode")) Then
                m_ProductGroupCode = Reader.GetValue(Reader.GetOrdinal("ProductGroupCode"))
            End If
            ' ProductStrengthCode converts to Integer when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductStrengthCode")) Then
                m_ProductStrengthCode = Reader.GetValue(Reader.GetOrdinal("ProductStrengthCode"))
            End If
            ' PackingCode converts to Integer, separately from PackageId.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackingCode")) Then
                m_PackingCode = Reader.GetValue(Reader.GetOrdinal("PackingCode"))
            End If
            ' ComputedMinStock converts to Double and is read as stored.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedMinStock")) Then
                m_ComputedMinStock = Reader.GetValue(Reader.GetOrdinal("ComputedMinStock"))
            End If
            ' ComputedMaxStock converts to Double, with no check against the minimum.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedMaxStock")) Then
                m_ComputedMaxStock = Reader.GetValue(Reader.GetOrdinal("ComputedMaxStock"))
            End If
            ' ProductRemark is copied as text, separately from Remarks.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductRemark")) Then
                m_ProductRemark = Reader.GetValue(Reader.GetOrdinal("ProductRemark"))
            End If
            ' ProductDrugCode converts to Integer, so leading zeros held in a character column are
            ' lost, for example "0042" becomes 42.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDrugCode")) Then
                m_ProductDrugCode = Reader.GetValue(Reader.GetOrdinal("ProductDrugCode"))
            End If
            ' IsMatrixProduct converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsMatrixProduct")) Then
                m_IsMatrixProduct = Reader.GetValue(Reader.GetOrdinal("IsMatrixProduct"))
            End If
            ' AttributeCount1 converts to Integer, and the four counts after it follow the same
            ' step.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount1")) Then
                m_AttributeCount1 = Reader.GetValue(Reader.GetOrdinal("AttributeCount1"))
            End If
            ' AttributeCount2 is read into its own member when not null.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount2")) Then
                m_AttributeCount2 = Reader.GetValue(Reader.GetOrdinal("AttributeCount2"))
            End If
            ' AttributeCount3 converts to Integer with the usual rounding rule.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount3")) Then
                m_AttributeCount3 = Reader.GetValue(Reader.GetOrdinal("AttributeCount3"))
            End If
            ' AttributeCount4 is read when present and otherwise keeps its earlier value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount4")) Then
                m_AttributeCount4 = Reader.GetValue(Reader.GetOrdinal("AttributeCount4"))
            End If
            ' AttributeCount5 is the last count column, read like the others.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount5")) Then
                m_AttributeCount5 = Reader.GetValue(Reader.GetOrdinal("AttributeCount5"))
            End If
            ' DefaultDiscountPercentage converts to Double with no range check.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDiscountPercentage")) Then
                m_DefaultDiscountPercentage = Reader.GetValue(Reader.GetOrdinal("DefaultDiscountPercentage"))
            End If
            ' DonotPrintBarcode converts to Boolean, and its column name keeps the lowercase
            ' "not".
            If Not Reader.IsDBNull(Reader.GetOrdinal("DonotPrintBarcode")) Then
                m_DonotPrintBarcode = Reader.GetValue(Reader.GetOrdinal("DonotPrintBarcode"))
            End If
            ' ProductLevelDiscount converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductLevelDiscount")) Then
                m_ProductLevelDiscount = Reader.GetValue(Reader.GetOrdinal("ProductLevelDiscount"))
            End If
            ' Markup converts to Double when the column holds a value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Markup")) Then
                m_Markup = Reader.GetValue(Reader.GetOrdinal("Markup"))
            End If
            ' MarkDown converts to Double, separately from Markup.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDown")) Then
                m_MarkDown = Reader.GetValue(Reader.GetOrdinal("MarkDown"))
            End If
            ' ReworkSalePrice converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkSalePrice")) Then
                m_ReworkSalePrice = Reader.GetValue(Reader.GetOrdinal("ReworkSalePrice"))
            End If
            ' MultipleInput converts to Boolean, so any non-zero number is True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("MultipleInput")) Then
                m_MultipleInput = Reader.GetValue(Reader.GetOrdinal("MultipleInput"))
            End If
            ' LpPackageInformation is copied as text, separately from PackageInformation.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LpPackageInformation")) Then
                m_LpPackageInformation = Reader.GetValue(Reader.GetOrdinal("LpPackageInformation"))
            End If
            ' AllowNegativeStock converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowNegativeStock")) Then
                m_AllowNegativeStock = Reader.GetValue(Reader.GetOrdinal("AllowNegativeStock"))
            End If
            ' OrderDate converts to DateTime when the column holds a value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
                m_OrderDate = Reader.GetValue(Reader.GetOrdinal("OrderDate"))
            End If
            ' OrderTime converts to DateTime. A TimeSpan value from a time-only column cannot
            ' convert and raises InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderTime")) Then
                m_OrderTime = Reader.GetValue(Reader.GetOrdinal("OrderTime"))
            End If
            ' RateGroupCode converts to Integer when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("RateGroupCode")) Then
                m_RateGroupCode = Reader.GetValue(Reader.GetOrdinal("RateGroupCode"))
            End If
            ' ConversionCaseLot converts to Integer, and its column uses the "Conversion"
            ' spelling.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionCaseLot")) Then
                m_ConversionCaseLot = Reader.GetValue(Reader.GetOrdinal("ConversionCaseLot"))
            End If
            ' ShippingLot is copied as text.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShippingLot")) Then
                m_ShippingLot = Reader.GetValue(Reader.GetOrdinal("ShippingLot"))
            End If
            ' AllowExpiryReplacement converts to Boolean when present.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryReplacement")) Then
                m_AllowExpiryReplacement = Reader.GetValue(Reader.GetOrdinal("AllowExpiryReplacement"))
            End If
            ' NoOfMonthExpiryAllowed converts to Integer with the usual rounding and overflow
            ' rules.
            If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfMonthExpiryAllowed")) Then
                m_NoOfMonthExpiryAllowed = Reader.GetValue(Reader.GetOrdinal("NoOfMonthExpiryAllowed"))
            End If
            ' ProductDiscountEligibility is the last column read. Reaching this step means every
            ' column above was found and converted.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountEligibility")) Then
                m_ProductDiscountEligibility = Reader.GetValue(Reader.GetOrdinal("ProductDiscountEligibility"))
            End If
        Catch Ex As Exception
            ' The caught exception is thrown again unchanged, so callers still receive the same
            ' exception type that the reader or the conversion raised. Examples are
            ' IndexOutOfRangeException, InvalidCastException and OverflowException.
            Throw (Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Marks the fields named by the keys of the hashtable as dirty and records
    ''' the values of the hashtable as their assignment parameters
    ''' </summary>
    ''' <param name="PropertyTable">The hashtable containing the names and desired values</param>
    Public Sub SetProperties(PropertyTable As Hashtable)
        ' This method records save values by name for every key in the table. Unlike the property
        ' setters, it neither checks IsAffected nor consults ExpressionParams. It also never
        ' writes the members, so the property getters keep returning their previous values after
        ' this call. Each Hashtable key is converted to String as the loop variable takes it.
        Dim Key As [String]
        ' The Try block only rethrows, so a failure part way through leaves the keys already
        ' handled recorded in DirtyFields and AssignmentParams, with nothing rolled back.
        Try

            ' An empty table records nothing, and a table of Nothing fails with
            ' NullReferenceException at the Keys call. Keys are not checked against the properties
            ' of this class, so an unknown name is recorded like any other. Values are not checked
            ' against the property type either, so a string "12.5" given for SalePrice is recorded
            ' as a String.
            For Each Key In PropertyTable.Keys
                ' The dirty-field key is the key exactly as given, because the empty strings on
                ' both sides leave it unchanged, and any spaces are kept. A key of "Sale Price"
                ' marks "Sale Price" as dirty, which differs from the "SalePrice" key that the
                ' SalePrice setter writes.
                DirtyFields(Key) = "" & Key & ""
                ' Only space characters are removed from the parameter name; tabs, other
                ' whitespace and letter case are kept. A key of "Sale Price" is recorded under
                ' "@param_SalePrice". The write goes by key, so it replaces any value a property
                ' setter recorded earlier under the same parameter name.
                AssignmentParams(("@param_") + Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next

        Catch Ex As Exception
            ' Callers receive the original exception type, for example NullReferenceException when
            ' the table is Nothing.
            Throw (Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Get the values of field members through reflection for the properties contained
    ''' in the hashtable parameter passed
    ''' </summary>
    ''' <paramref name="PropertyTable">The hashtable containing the property names denoted by its keys.  The method assigns the corresponding values as the values for the keys.</paramref>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        ' This method fills the values of the given table in place, one for each key, by reading
        ' the public property that the key names. Spaces are removed from the key before the
        ' lookup, but the value is written back under the original key. An empty table returns
        ' unchanged, and a table of Nothing fails with NullReferenceException. The ByRef table
        ' keeps its own keys, and only their values are replaced.
        Dim Key As [String]
        ' RequiredProperty is Nothing when GetProperty finds no public property of that name,
        ' which is the case the If below turns into PropertyNotFoundException.
        Dim RequiredProperty As System.Reflection.PropertyInfo
        ' SearchTypeOfClass is taken once before the loops and reused for every key, so each
        ' lookup searches the same runtime type.
        Dim SearchTypeOfClass As Type

        ' The loop below writes into PropertyTable, so it cannot enumerate PropertyTable.Keys
        ' directly. A Hashtable enumerator fails with InvalidOperationException after any write to
        ' its table, even one that only replaces the value of an existing key. The keys are
        ' therefore copied first, and the copy is what the loop walks.
        Dim LocalPropertyTable As New Hashtable
        ' A failure at any key stops the method there. Keys already processed keep their new
        ' values in the caller's table, because nothing is restored.
        Try

            ' GetType returns the runtime type, so public properties declared only in a derived
            ' class are found as well as those declared here.
            SearchTypeOfClass = Me.[GetType]

            ' Reading PropertyTable(Key) inside this loop is only a lookup, not a write, so it
            ' does not disturb the enumeration of PropertyTable.Keys.
            For Each Key In PropertyTable.Keys

                ' Add cannot meet a duplicate here, because the keys come from another Hashtable,
                ' where keys are already unique.
                LocalPropertyTable.Add(Key, PropertyTable(Key))

            Next

            ' The keys are visited in LocalPropertyTable's order, which need not match the order
            ' they had in the caller's table.
            For Each Key In LocalPropertyTable.Keys

                ' The lookup matches the name with case-sensitive comparison and sees only public
                ' properties, so "productcode" is not found. Spaces are removed first, so "Sale
                ' Price" looks for SalePrice. More than one public property with the same name in
                ' the type hierarchy raises AmbiguousMatchException.
                RequiredProperty = SearchTypeOfClass.GetProperty(Replace(Key, " ", ""))
                ' A key such as "m_Weight" names a private member and is not found, because only
                ' public properties are searched. A key of "Sale Price" finds SalePrice, and the
                ' boxed Double from m_SalePrice is written back under "Sale Price".
                If RequiredProperty IsNot Nothing Then
                    ' Reading the property runs its getter. When IsAffected is True, the getter's
                    ' NoCurrentProductException therefore reaches the caller wrapped in
                    ' TargetInvocationException. Whatever value the caller placed under the key is
                    ' replaced.
                    PropertyTable(Key) = RequiredProperty.GetValue(Me, Nothing)
                Else

                    ' The message and the type argument always say "Product" whatever the runtime
                    ' type is, and both give the key with its spaces removed. Keys handled before
                    ' this one already hold property values when the exception is thrown.
                    ' Hashtable enumeration order is not defined, so which keys were filled before
                    ' the failure cannot be predicted.
                    Throw (New PropertyNotFoundException("Property Not Found : " + Replace(Key, " ", "") + " in type " + "Product", Replace(Key, " ", ""), "Product"))
                End If
            Next

        Catch Ex As Exception
            ' Callers receive the original exception type, including PropertyNotFoundException,
            ' AmbiguousMatchException and TargetInvocationException.
            Throw (Ex)
        End Try
    End Sub


End Class
