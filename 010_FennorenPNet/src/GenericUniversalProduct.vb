''' <summary>
''' Holds one row of the UniversalProducts table as typed fields and tracks which columns a caller
''' changes, so that the inherited GenericWrapper machinery has both the values and the parameters
''' to work with. A row comes in through SetFieldValuesToFieldMembers, which copies each non-NULL
''' reader column straight into its m_ field without marking anything dirty. Every property getter
''' and setter first checks the inherited IsAffected flag and throws
''' NoCurrentUniversalProductException when it is True. A setter also refuses a column that already
''' has an entry in ExpressionParams; otherwise it updates the field, DirtyFields and
''' AssignmentParams together. SetProperties records dirty columns and parameters in bulk from a
''' Hashtable without touching the fields, and GetProperties fills a Hashtable by reading the
''' properties through reflection, with spaces in keys ignored.
''' </summary>
<Serializable()> Public MustInherit Class GenericUniversalProduct
Inherits GenericWrapper
#Region " Class Member Declarations "
    ''' <summary>
    ''' Each m_ field mirrors the UniversalProducts column of the same name:
    ''' SetFieldValuesToFieldMembers fills it, and the property of the same name guards it. Until a
    ''' row is loaded, an Integer field like this one holds 0. Because the class is marked
    ''' Serializable, these protected fields are part of what binary serialization of an instance
    ''' captures.
    ''' </summary>
    Protected m_ProductCode As Integer
    ''' <summary>
    ''' Nine String columns share one declaration. All of them start as Nothing, and a NULL column
    ''' on load leaves them Nothing rather than turning them into text, so callers reading them must
    ''' allow for Nothing.
    ''' </summary>
    Protected m_ProductName, m_ManufacturerCode, m_SupplierCode, m_AlternateSupplierCodes, m_AlternateProductCodes, m_UnitDescription, m_BulkDescription, m_PackageInformation, m_Remarks As String
    Protected m_CategoryID As Integer
    ''' <summary>
    ''' A Date field starts at Date.MinValue (#1/1/0001#) and keeps that value when the CreationDate
    ''' column is NULL. That is what an absent creation date looks like to a caller.
    ''' </summary>
    Protected m_CreationDate As Date
    ''' <summary>
    ''' These are three independent Doubles. Nothing in this class derives MinMaxRatio from the two
    ''' stock levels or checks that the minimum stays below the maximum.
    ''' </summary>
    Protected m_MinimumStockLevel, m_MaximumStockLevel, m_MinMaxRatio As Double
    Protected m_ProductType, m_ScheduleCode, m_TaxID As Integer
    Protected m_StandardMargin, m_ROPRatio As Double
    ''' <summary>
    ''' CashDiscountEligibility and FreeScheme are Integers, not Booleans, so any whole number they
    ''' receive is kept as given. The class never restricts them to 0 or 1.
    ''' </summary>
    Protected m_CostCentre, m_OrderUnit, m_CashDiscountEligibility, m_FreeScheme, m_TransactionID, m_StockReceived As Integer
    Protected m_AllowFractions As Boolean
    Protected m_OldCode As String
    Protected m_SubLocation As String
    ''' <summary>
    ''' Purchase and sale units are Doubles, so a fractional pack size such as 0.5 is stored as
    ''' given. No conversion between these units and the prices happens anywhere in this class.
    ''' </summary>
    Protected m_PurchaseUnit, m_PurchasePrice, m_SaleUnit, m_SalePrice As Double
    Protected m_OfferType As String
    Protected m_FreeUnit As Integer
    Protected m_TotalAmount, m_TotalTax As Double
    Protected m_BatchDescription As String
    Protected m_PurchaseTaxCode, m_SalesTaxCode As Integer
    Protected m_ExpiryDate As Date
    ''' <summary>
    ''' Six cost and tax figures are held as loaded or set, and none is recalculated from another.
    ''' Changing ItemCost leaves TaxAmount, MRP and Margin exactly as they were.
    ''' </summary>
    Protected m_ItemCost, m_TaxAmount, m_MRP, m_SurchargeBeforeTax, m_SurchargeAfterTax, m_Margin As Double
    Protected m_StockCheckDate As Date
    Protected m_OrderQuantity As Double
    Protected m_MarkForOrder As Boolean
    Protected m_PackageID As Integer
    Protected m_Weight As Double
    ''' <summary>
    ''' These are Integers, although ReSaleTaxApplicable reads like a flag. If its column held a
    ''' Boolean, Visual Basic's conversion on load would store True as -1, not 1.
    ''' </summary>
    Protected m_UnitOfMeasure, m_BookProductCode, m_ReSaleTaxApplicable As Integer
    Protected m_CategoryCode As String
    Protected m_AutoMinMaxRatio As Double
    Protected m_AllowDirectInward As Integer
    ''' <summary>
    ''' The only Short field; its range is -32,768 to 32,767. A stored column value outside that
    ''' range cannot fit during the load.
    ''' </summary>
    Protected m_StockType As Short
    Protected m_SubCategory As String
    Protected m_StockAdjustmentDate As Date
    Protected m_LPName As String
    Protected m_UniversalProductCode As Integer
    Protected m_MatchedDate As Date
    ''' <summary>
    ''' Boolean fields such as this start False. A NULL column leaves them False, so False here does
    ''' not show whether the value was actually stored.
    ''' </summary>
    Protected m_ProtectedProducts As Boolean
    Protected m_ProductFullName As String
    Protected m_BarCodeDescription As String
    Protected m_TempOrderNo As Integer
    Protected m_TempOrderDate As Date
    Protected m_SelectedSupplier As String
    ''' <summary>
    ''' Three separate Integer identifiers, each with its own property, dirty entry and p_
    ''' parameter. The class links none of them to the others.
    ''' </summary>
    Protected m_OrderAllID, m_SoldProductID, m_WantedBookID As Integer
    Protected m_CalculatedOrderQty As Double
    Protected m_BatchandExpiryCompulsory As Boolean
    Protected m_BatchStockforWantedBook As Double
    Protected m_AllID As Integer
    Protected m_CalculatedOrderValue As Double
    Protected m_UnitBasedBilling As Boolean
    Protected m_DoNotCheckStock As Boolean
    Protected m_AcceptRate As Boolean
    Protected m_PriceLevel As Integer
    ''' <summary>
    ''' These two are Integers. If their columns hold fractions, the load rounds them to whole
    ''' numbers with halves going to the even neighbour, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Protected m_ABCSaleQty, m_ABCSaleValue As Integer
    Protected m_SkipSupplier As String
    ''' <summary>
    ''' The lower-case name is kept as it stands. The reader column, the DirtyFields key and the
    ''' p_flexcategorycode parameter all use exactly this spelling.
    ''' </summary>
    Protected m_flexcategorycode As Boolean
    Protected m_ModifiedDate As Date
    Protected m_CreatedbyUser, m_ModifiedbyUser As String
    Protected m_ImportedDate As Date
    Protected m_IsImported As Boolean
    Protected m_FileName As String
    Protected m_CommodityCode As String
    Protected m_IsInActive As Boolean
    Protected m_UnitDescOld As String
    Protected m_ToBeVerified As Boolean
    Protected m_ProductNameOld, m_DivisionCode, m_Strength As String
    ''' <summary>
    ''' This is a separate field from m_ToBeVerified, with its own column, property and parameter
    ''' key; the two flags are never synchronised here.
    ''' </summary>
    Protected m_ToBeVerified2 As Boolean
#End Region

#Region " Public Properties "
    ''' <summary>
    ''' The getter and setter follow one guard pattern that every property below repeats. When
    ''' IsAffected is True, neither a read nor a write is allowed. When it is False, the setter
    ''' still refuses a column whose parameter is already bound in ExpressionParams.
    ''' </summary>
    Public Property ProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The lookup key carries the p_ prefix, while the exception receives the bare
                ' property name. ExpressionFoundException("ProductCode") therefore reports the
                ' property, not the parameter.
                If ExpressionParams.ContainsKey("p_ProductCode") Then
                    Throw New ExpressionFoundException("ProductCode")
                Else
                    m_ProductCode = Value
                    ' DirtyFields gets the property name as both key and value. SetProperties
                    ' writes the same pair when its Hashtable key is "ProductCode", so both routes
                    ' mark the column the same way.
                    DirtyFields("ProductCode") = "ProductCode"
                    ' This uses the same p_ProductCode spelling as the ExpressionParams check
                    ' above, so both collections name this column's parameter identically.
                    ' Renaming the property means changing all three strings together.
                    AssignmentParams("p_ProductCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' There is no equality test before marking the value dirty. Assigning the name the product
    ''' already has still records ProductName in DirtyFields and p_ProductName in AssignmentParams.
    ''' ProductNameOld is not touched.
    ''' </summary>
    Public Property ProductName() As String
        Get
            If Not IsAffected Then
                Return m_ProductName
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ProductName") Then
                    Throw New ExpressionFoundException("ProductName")
                Else
                    ' The field is written before the bookkeeping, so the getter returns the new
                    ' name at once, before anything is saved, and keeps returning it until a
                    ' reload overwrites it.
                    m_ProductName = Value
                    DirtyFields("ProductName") = "ProductName"
                    AssignmentParams("p_ProductName") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CategoryID is independent of CategoryCode and SubCategory. Setting CategoryID to 7 changes
    ''' neither string, and nothing checks that they describe the same category.
    ''' </summary>
    Public Property CategoryID() As Integer
        Get
            If Not IsAffected Then
                Return m_CategoryID
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CategoryID") Then
                    Throw New ExpressionFoundException("CategoryID")
                Else
                    m_CategoryID = Value
                    DirtyFields("CategoryID") = "CategoryID"
                    AssignmentParams("p_CategoryID") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            ' The getter returns Date.MinValue for a product whose CreationDate column was NULL or
            ' was never loaded. Neither constructor fills this field.
            If Not IsAffected Then
                Return m_CreationDate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields("CreationDate") = "CreationDate"
                    AssignmentParams("p_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property ManufacturerCode() As String
        Get
            If Not IsAffected Then
                Return m_ManufacturerCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ManufacturerCode") Then
                    Throw New ExpressionFoundException("ManufacturerCode")
                Else
                    ' Nothing is accepted and stored as Nothing, and the same Nothing goes into
                    ' AssignmentParams. No trimming or case change is applied to the code.
                    m_ManufacturerCode = Value
                    DirtyFields("ManufacturerCode") = "ManufacturerCode"
                    AssignmentParams("p_ManufacturerCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SupplierCode is separate from SelectedSupplier, SkipSupplier and AlternateSupplierCodes.
    ''' Setting any one of them leaves the others as they were loaded.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If Not IsAffected Then
                Return m_SupplierCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SupplierCode") Then
                    Throw New ExpressionFoundException("SupplierCode")
                Else
                    m_SupplierCode = Value
                    DirtyFields("SupplierCode") = "SupplierCode"
                    AssignmentParams("p_SupplierCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' All alternates are held in a single String. Any separator format is left to callers, because
    ''' the class neither splits nor validates the text.
    ''' </summary>
    Public Property AlternateSupplierCodes() As String
        Get
            If Not IsAffected Then
                Return m_AlternateSupplierCodes
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_AlternateSupplierCodes") Then
                    Throw New ExpressionFoundException("AlternateSupplierCodes")
                Else
                    m_AlternateSupplierCodes = Value
                    DirtyFields("AlternateSupplierCodes") = "AlternateSupplierCodes"
                    AssignmentParams("p_AlternateSupplierCodes") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property AlternateProductCodes() As String
        Get
            If Not IsAffected Then
                Return m_AlternateProductCodes
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' An expression registered under p_AlternateProductCodes blocks only this setter.
                ' AlternateSupplierCodes has its own key and remains settable, even though the two
                ' names start alike.
                If ExpressionParams.ContainsKey("p_AlternateProductCodes") Then
                    Throw New ExpressionFoundException("AlternateProductCodes")
                Else
                    m_AlternateProductCodes = Value
                    DirtyFields("AlternateProductCodes") = "AlternateProductCodes"
                    AssignmentParams("p_AlternateProductCodes") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Changing this value does not copy the previous text into UnitDescOld. A caller who wants the
    ''' old description kept must set UnitDescOld itself, before or after this call.
    ''' </summary>
    Public Property UnitDescription() As String
        Get
            If Not IsAffected Then
                Return m_UnitDescription
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_UnitDescription") Then
                    Throw New ExpressionFoundException("UnitDescription")
                Else
                    m_UnitDescription = Value
                    DirtyFields("UnitDescription") = "UnitDescription"
                    AssignmentParams("p_UnitDescription") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property BulkDescription() As String
        Get
            If Not IsAffected Then
                Return m_BulkDescription
            Else
                ' Because the getter itself throws, code that only displays BulkDescription must
                ' also handle NoCurrentUniversalProductException while IsAffected is True.
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_BulkDescription") Then
                    Throw New ExpressionFoundException("BulkDescription")
                Else
                    m_BulkDescription = Value
                    DirtyFields("BulkDescription") = "BulkDescription"
                    AssignmentParams("p_BulkDescription") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' PackageInformation is free text, unrelated in this class to the Integer PackageID. Updating
    ''' one does not update the other.
    ''' </summary>
    Public Property PackageInformation() As String
        Get
            If Not IsAffected Then
                Return m_PackageInformation
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_PackageInformation") Then
                    Throw New ExpressionFoundException("PackageInformation")
                Else
                    m_PackageInformation = Value
                    DirtyFields("PackageInformation") = "PackageInformation"
                    AssignmentParams("p_PackageInformation") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property Remarks() As String
        Get
            If Not IsAffected Then
                Return m_Remarks
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_Remarks") Then
                    Throw New ExpressionFoundException("Remarks")
                Else
                    ' The setter keeps a reference to the passed String. Because .NET strings are
                    ' immutable, a caller who later reassigns their own variable does not alter
                    ' Remarks.
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("p_Remarks") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Negative values, and values above MaximumStockLevel, are both accepted. For example, a
    ''' minimum of 50 with a maximum of 10 is stored without complaint.
    ''' </summary>
    Public Property MinimumStockLevel() As Double
        Get
            If Not IsAffected Then
                Return m_MinimumStockLevel
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_MinimumStockLevel") Then
                    Throw New ExpressionFoundException("MinimumStockLevel")
                Else
                    m_MinimumStockLevel = Value
                    DirtyFields("MinimumStockLevel") = "MinimumStockLevel"
                    AssignmentParams("p_MinimumStockLevel") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property MaximumStockLevel() As Double
        Get
            If Not IsAffected Then
                Return m_MaximumStockLevel
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_MaximumStockLevel") Then
                    Throw New ExpressionFoundException("MaximumStockLevel")
                Else
                    ' A Double can hold NaN and the infinities, and this setter would store
                    ' Double.PositiveInfinity as readily as 100.
                    m_MaximumStockLevel = Value
                    DirtyFields("MaximumStockLevel") = "MaximumStockLevel"
                    AssignmentParams("p_MaximumStockLevel") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The ratio is stored, not computed. With a minimum of 10 and a maximum of 40, the getter
    ''' still returns whatever ratio was loaded or set, not 0.25 or 4.
    ''' </summary>
    Public Property MinMaxRatio() As Double
        Get
            If Not IsAffected Then
                Return m_MinMaxRatio
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_MinMaxRatio") Then
                    Throw New ExpressionFoundException("MinMaxRatio")
                Else
                    m_MinMaxRatio = Value
                    DirtyFields("MinMaxRatio") = "MinMaxRatio"
                    AssignmentParams("p_MinMaxRatio") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property ProductType() As Integer
        Get
            If Not IsAffected Then
                Return m_ProductType
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The check runs before the field changes. When it throws, m_ProductType,
                ' DirtyFields and AssignmentParams all keep their earlier contents.
                If ExpressionParams.ContainsKey("p_ProductType") Then
                    Throw New ExpressionFoundException("ProductType")
                Else
                    m_ProductType = Value
                    DirtyFields("ProductType") = "ProductType"
                    AssignmentParams("p_ProductType") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' 0 is both the default and a storable value, so reading 0 does not reveal whether the column
    ''' was NULL. The class holds no list of valid schedule codes.
    ''' </summary>
    Public Property ScheduleCode() As Integer
        Get
            If Not IsAffected Then
                Return m_ScheduleCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ScheduleCode") Then
                    Throw New ExpressionFoundException("ScheduleCode")
                Else
                    m_ScheduleCode = Value
                    DirtyFields("ScheduleCode") = "ScheduleCode"
                    AssignmentParams("p_ScheduleCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxID sits beside PurchaseTaxCode and SalesTaxCode with no link between them. Setting TaxID
    ''' to 3 leaves both of the other codes unchanged.
    ''' </summary>
    Public Property TaxID() As Integer
        Get
            If Not IsAffected Then
                Return m_TaxID
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_TaxID") Then
                    Throw New ExpressionFoundException("TaxID")
                Else
                    m_TaxID = Value
                    DirtyFields("TaxID") = "TaxID"
                    AssignmentParams("p_TaxID") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' StandardMargin and Margin are separate fields. Neither is derived from PurchasePrice,
    ''' SalePrice or each other inside this class.
    ''' </summary>
    Public Property StandardMargin() As Double
        Get
            If Not IsAffected Then
                Return m_StandardMargin
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_StandardMargin") Then
                    Throw New ExpressionFoundException("StandardMargin")
                Else
                    m_StandardMargin = Value
                    DirtyFields("StandardMargin") = "StandardMargin"
                    AssignmentParams("p_StandardMargin") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property ROPRatio() As Double
        Get
            If Not IsAffected Then
                Return m_ROPRatio
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ROPRatio") Then
                    Throw New ExpressionFoundException("ROPRatio")
                Else
                    ' ROPRatio is not tied to MinMaxRatio or AutoMinMaxRatio. Each of the three
                    ' ratios keeps its own field, dirty entry and parameter.
                    m_ROPRatio = Value
                    DirtyFields("ROPRatio") = "ROPRatio"
                    AssignmentParams("p_ROPRatio") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property CostCentre() As Integer
        Get
            If Not IsAffected Then
                ' A read here returns the loaded or last assigned value, or 0 when neither
                ' happened. It never consults AssignmentParams.
                Return m_CostCentre
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CostCentre") Then
                    Throw New ExpressionFoundException("CostCentre")
                Else
                    m_CostCentre = Value
                    DirtyFields("CostCentre") = "CostCentre"
                    AssignmentParams("p_CostCentre") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrderUnit is a whole-number field beside the Double PurchaseUnit and SaleUnit. Nothing
    ''' converts between order units and those units here.
    ''' </summary>
    Public Property OrderUnit() As Integer
        Get
            If Not IsAffected Then
                Return m_OrderUnit
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OrderUnit") Then
                    Throw New ExpressionFoundException("OrderUnit")
                Else
                    m_OrderUnit = Value
                    DirtyFields("OrderUnit") = "OrderUnit"
                    AssignmentParams("p_OrderUnit") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property CashDiscountEligibility() As Integer
        Get
            If Not IsAffected Then
                Return m_CashDiscountEligibility
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' ExpressionParams is consulted only after IsAffected has passed. With both
                ' conditions true, the caller therefore sees NoCurrentUniversalProductException,
                ' not ExpressionFoundException.
                If ExpressionParams.ContainsKey("p_CashDiscountEligibility") Then
                    Throw New ExpressionFoundException("CashDiscountEligibility")
                Else
                    m_CashDiscountEligibility = Value
                    DirtyFields("CashDiscountEligibility") = "CashDiscountEligibility"
                    AssignmentParams("p_CashDiscountEligibility") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeScheme, FreeUnit and OfferType are stored independently. Setting FreeScheme does not
    ''' require or change either of the other two.
    ''' </summary>
    Public Property FreeScheme() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeScheme
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_FreeScheme") Then
                    Throw New ExpressionFoundException("FreeScheme")
                Else
                    m_FreeScheme = Value
                    DirtyFields("FreeScheme") = "FreeScheme"
                    AssignmentParams("p_FreeScheme") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is a plain stored Integer. The class never assigns a transaction id itself, and the
    ''' value is unrelated to the DbTransaction passed to the constructors.
    ''' </summary>
    Public Property TransactionID() As Integer
        Get
            If Not IsAffected Then
                Return m_TransactionID
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_TransactionID") Then
                    Throw New ExpressionFoundException("TransactionID")
                Else
                    m_TransactionID = Value
                    DirtyFields("TransactionID") = "TransactionID"
                    AssignmentParams("p_TransactionID") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The flag is not enforced here: OrderQuantity = 2.5 is accepted even while AllowFractions is
    ''' False.
    ''' </summary>
    Public Property AllowFractions() As Boolean
        Get
            If Not IsAffected Then
                Return m_AllowFractions
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_AllowFractions") Then
                    Throw New ExpressionFoundException("AllowFractions")
                Else
                    m_AllowFractions = Value
                    DirtyFields("AllowFractions") = "AllowFractions"
                    AssignmentParams("p_AllowFractions") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' OldCode is not filled when ProductCode changes. Keeping a previous code requires setting
    ''' this property explicitly.
    ''' </summary>
    Public Property OldCode() As String
        Get
            If Not IsAffected Then
                Return m_OldCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OldCode") Then
                    Throw New ExpressionFoundException("OldCode")
                Else
                    m_OldCode = Value
                    DirtyFields("OldCode") = "OldCode"
                    AssignmentParams("p_OldCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like the other String properties, SubLocation accepts any text, including Nothing, and marks
    ''' itself dirty on every assignment.
    ''' </summary>
    Public Property SubLocation() As String
        Get
            If Not IsAffected Then
                Return m_SubLocation
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SubLocation") Then
                    Throw New ExpressionFoundException("SubLocation")
                Else
                    m_SubLocation = Value
                    DirtyFields("SubLocation") = "SubLocation"
                    AssignmentParams("p_SubLocation") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' StockReceived is an Integer; setting it does not touch StockAdjustmentDate or
    ''' StockCheckDate. Each stock field is tracked on its own.
    ''' </summary>
    Public Property StockReceived() As Integer
        Get
            If Not IsAffected Then
                Return m_StockReceived
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_StockReceived") Then
                    Throw New ExpressionFoundException("StockReceived")
                Else
                    m_StockReceived = Value
                    DirtyFields("StockReceived") = "StockReceived"
                    AssignmentParams("p_StockReceived") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A setter call of PurchaseUnit = 10 stores 10 and marks only PurchaseUnit. PurchasePrice and
    ''' SaleUnit stay as they were.
    ''' </summary>
    Public Property PurchaseUnit() As Double
        Get
            If Not IsAffected Then
                Return m_PurchaseUnit
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_PurchaseUnit") Then
                    Throw New ExpressionFoundException("PurchaseUnit")
                Else
                    m_PurchaseUnit = Value
                    DirtyFields("PurchaseUnit") = "PurchaseUnit"
                    AssignmentParams("p_PurchaseUnit") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' PurchasePrice is not scaled by PurchaseUnit. A price of 120 with a unit of 10 stays 120, and
    ''' no per-unit figure of 12 is derived.
    ''' </summary>
    Public Property PurchasePrice() As Double
        Get
            If Not IsAffected Then
                Return m_PurchasePrice
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_PurchasePrice") Then
                    Throw New ExpressionFoundException("PurchasePrice")
                Else
                    m_PurchasePrice = Value
                    DirtyFields("PurchasePrice") = "PurchasePrice"
                    AssignmentParams("p_PurchasePrice") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SaleUnit, like PurchaseUnit, accepts fractions and zero. Nothing here divides by it, so 0
    ''' causes no error in this class.
    ''' </summary>
    Public Property SaleUnit() As Double
        Get
            If Not IsAffected Then
                Return m_SaleUnit
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SaleUnit") Then
                    Throw New ExpressionFoundException("SaleUnit")
                Else
                    m_SaleUnit = Value
                    DirtyFields("SaleUnit") = "SaleUnit"
                    AssignmentParams("p_SaleUnit") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' There is no check against MRP. A SalePrice of 110 above an MRP of 100 is stored as given.
    ''' </summary>
    Public Property SalePrice() As Double
        Get
            If Not IsAffected Then
                Return m_SalePrice
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SalePrice") Then
                    Throw New ExpressionFoundException("SalePrice")
                Else
                    m_SalePrice = Value
                    DirtyFields("SalePrice") = "SalePrice"
                    AssignmentParams("p_SalePrice") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' OfferType is a String while FreeScheme is an Integer. Nothing maps one to the other, so
    ''' their contents are entirely up to callers.
    ''' </summary>
    Public Property OfferType() As String
        Get
            If Not IsAffected Then
                Return m_OfferType
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OfferType") Then
                    Throw New ExpressionFoundException("OfferType")
                Else
                    m_OfferType = Value
                    DirtyFields("OfferType") = "OfferType"
                    AssignmentParams("p_OfferType") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreeUnit is a whole number. Assigning a Double from code compiled without Option Strict
    ''' would convert it at the call site, before this setter runs.
    ''' </summary>
    Public Property FreeUnit() As Integer
        Get
            If Not IsAffected Then
                Return m_FreeUnit
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_FreeUnit") Then
                    Throw New ExpressionFoundException("FreeUnit")
                Else
                    m_FreeUnit = Value
                    DirtyFields("FreeUnit") = "FreeUnit"
                    AssignmentParams("p_FreeUnit") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalAmount is not a sum. It keeps the loaded or assigned figure even after ItemCost,
    ''' TaxAmount or the surcharges change.
    ''' </summary>
    Public Property TotalAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TotalAmount
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_TotalAmount") Then
                    Throw New ExpressionFoundException("TotalAmount")
                Else
                    m_TotalAmount = Value
                    DirtyFields("TotalAmount") = "TotalAmount"
                    AssignmentParams("p_TotalAmount") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TotalTax is likewise stored rather than computed from TaxAmount or the tax codes. The two
    ''' can disagree without any error.
    ''' </summary>
    Public Property TotalTax() As Double
        Get
            If Not IsAffected Then
                Return m_TotalTax
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_TotalTax") Then
                    Throw New ExpressionFoundException("TotalTax")
                Else
                    m_TotalTax = Value
                    DirtyFields("TotalTax") = "TotalTax"
                    AssignmentParams("p_TotalTax") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property BatchDescription() As String
        Get
            If Not IsAffected Then
                ' BatchandExpiryCompulsory being True does not make a Nothing batch description
                ' fail. The getter and setter behave the same either way.
                Return m_BatchDescription
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_BatchDescription") Then
                    Throw New ExpressionFoundException("BatchDescription")
                Else
                    m_BatchDescription = Value
                    DirtyFields("BatchDescription") = "BatchDescription"
                    AssignmentParams("p_BatchDescription") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The purchase and sales tax codes are independent Integers, and neither is validated against
    ''' TaxID.
    ''' </summary>
    Public Property PurchaseTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_PurchaseTaxCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_PurchaseTaxCode") Then
                    Throw New ExpressionFoundException("PurchaseTaxCode")
                Else
                    m_PurchaseTaxCode = Value
                    DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
                    AssignmentParams("p_PurchaseTaxCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting SalesTaxCode to the value already held still adds SalesTaxCode to DirtyFields and
    ''' p_SalesTaxCode to AssignmentParams.
    ''' </summary>
    Public Property SalesTaxCode() As Integer
        Get
            If Not IsAffected Then
                Return m_SalesTaxCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SalesTaxCode") Then
                    Throw New ExpressionFoundException("SalesTaxCode")
                Else
                    m_SalesTaxCode = Value
                    DirtyFields("SalesTaxCode") = "SalesTaxCode"
                    AssignmentParams("p_SalesTaxCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property ExpiryDate() As Date
        Get
            If Not IsAffected Then
                ' Date.MinValue sorts before every real date. An ExpiryDate that was never loaded
                ' therefore compares as already expired against Date.Today.
                Return m_ExpiryDate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ExpiryDate") Then
                    Throw New ExpressionFoundException("ExpiryDate")
                Else
                    m_ExpiryDate = Value
                    DirtyFields("ExpiryDate") = "ExpiryDate"
                    AssignmentParams("p_ExpiryDate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ItemCost is held as a Double, so a value such as 0.1 is kept as the nearest binary fraction
    ''' rather than an exact decimal.
    ''' </summary>
    Public Property ItemCost() As Double
        Get
            If Not IsAffected Then
                Return m_ItemCost
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ItemCost") Then
                    Throw New ExpressionFoundException("ItemCost")
                Else
                    m_ItemCost = Value
                    DirtyFields("ItemCost") = "ItemCost"
                    AssignmentParams("p_ItemCost") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TaxAmount is not recomputed from ItemCost and a tax rate. Whatever the caller assigns is
    ''' what gets recorded and returned.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            If Not IsAffected Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_TaxAmount") Then
                    Throw New ExpressionFoundException("TaxAmount")
                Else
                    m_TaxAmount = Value
                    DirtyFields("TaxAmount") = "TaxAmount"
                    AssignmentParams("p_TaxAmount") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A zero or negative MRP is accepted; this class enforces no lower bound on any price field.
    ''' </summary>
    Public Property MRP() As Double
        Get
            If Not IsAffected Then
                Return m_MRP
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_MRP") Then
                    Throw New ExpressionFoundException("MRP")
                Else
                    m_MRP = Value
                    DirtyFields("MRP") = "MRP"
                    AssignmentParams("p_MRP") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SurchargeBeforeTax and SurchargeAfterTax are separate values. The class applies neither of
    ''' them to TaxAmount or TotalAmount.
    ''' </summary>
    Public Property SurchargeBeforeTax() As Double
        Get
            If Not IsAffected Then
                Return m_SurchargeBeforeTax
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SurchargeBeforeTax") Then
                    Throw New ExpressionFoundException("SurchargeBeforeTax")
                Else
                    m_SurchargeBeforeTax = Value
                    DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
                    AssignmentParams("p_SurchargeBeforeTax") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning SurchargeAfterTax does not check ExpressionParams for p_SurchargeBeforeTax. Each
    ''' setter looks up only its own key.
    ''' </summary>
    Public Property SurchargeAfterTax() As Double
        Get
            If Not IsAffected Then
                Return m_SurchargeAfterTax
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SurchargeAfterTax") Then
                    Throw New ExpressionFoundException("SurchargeAfterTax")
                Else
                    m_SurchargeAfterTax = Value
                    DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
                    AssignmentParams("p_SurchargeAfterTax") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Margin is stored rather than derived, so after SalePrice changes it still holds the loaded
    ''' or assigned figure.
    ''' </summary>
    Public Property Margin() As Double
        Get
            If Not IsAffected Then
                Return m_Margin
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_Margin") Then
                    Throw New ExpressionFoundException("Margin")
                Else
                    m_Margin = Value
                    DirtyFields("Margin") = "Margin"
                    AssignmentParams("p_Margin") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property StockCheckDate() As Date
        Get
            If Not IsAffected Then
                Return m_StockCheckDate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_StockCheckDate") Then
                    Throw New ExpressionFoundException("StockCheckDate")
                Else
                    ' A Date keeps any time portion passed in. Setting Now stores the hours and
                    ' minutes too, and AssignmentParams receives the same full value.
                    m_StockCheckDate = Value
                    DirtyFields("StockCheckDate") = "StockCheckDate"
                    AssignmentParams("p_StockCheckDate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrderQuantity is separate from CalculatedOrderQty. Setting one leaves the other as loaded,
    ''' and no rounding to OrderUnit happens.
    ''' </summary>
    Public Property OrderQuantity() As Double
        Get
            If Not IsAffected Then
                Return m_OrderQuantity
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OrderQuantity") Then
                    Throw New ExpressionFoundException("OrderQuantity")
                Else
                    m_OrderQuantity = Value
                    DirtyFields("OrderQuantity") = "OrderQuantity"
                    AssignmentParams("p_OrderQuantity") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' MarkForOrder = True does not require a positive OrderQuantity, and a zero quantity does not
    ''' clear the mark.
    ''' </summary>
    Public Property MarkForOrder() As Boolean
        Get
            If Not IsAffected Then
                Return m_MarkForOrder
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_MarkForOrder") Then
                    Throw New ExpressionFoundException("MarkForOrder")
                Else
                    m_MarkForOrder = Value
                    DirtyFields("MarkForOrder") = "MarkForOrder"
                    AssignmentParams("p_MarkForOrder") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' PackageID is a plain Integer reference. The class does not look up or validate the package
    ''' it names.
    ''' </summary>
    Public Property PackageID() As Integer
        Get
            If Not IsAffected Then
                Return m_PackageID
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_PackageID") Then
                    Throw New ExpressionFoundException("PackageID")
                Else
                    m_PackageID = Value
                    DirtyFields("PackageID") = "PackageID"
                    AssignmentParams("p_PackageID") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Weight accepts any Double, including negatives. Nothing relates it to UnitOfMeasure in this
    ''' class.
    ''' </summary>
    Public Property Weight() As Double
        Get
            If Not IsAffected Then
                Return m_Weight
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_Weight") Then
                    Throw New ExpressionFoundException("Weight")
                Else
                    m_Weight = Value
                    DirtyFields("Weight") = "Weight"
                    AssignmentParams("p_Weight") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' UnitOfMeasure is stored as an Integer code. The class attaches no meaning to particular
    ''' values.
    ''' </summary>
    Public Property UnitOfMeasure() As Integer
        Get
            If Not IsAffected Then
                Return m_UnitOfMeasure
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_UnitOfMeasure") Then
                    Throw New ExpressionFoundException("UnitOfMeasure")
                Else
                    m_UnitOfMeasure = Value
                    DirtyFields("UnitOfMeasure") = "UnitOfMeasure"
                    AssignmentParams("p_UnitOfMeasure") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' BookProductCode is independent of ProductCode and UniversalProductCode, each with its own
    ''' dirty entry.
    ''' </summary>
    Public Property BookProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_BookProductCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_BookProductCode") Then
                    Throw New ExpressionFoundException("BookProductCode")
                Else
                    m_BookProductCode = Value
                    DirtyFields("BookProductCode") = "BookProductCode"
                    AssignmentParams("p_BookProductCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property ReSaleTaxApplicable() As Integer
        Get
            If Not IsAffected Then
                ' A getter returns the raw Integer. Callers that treat it as yes/no must decide
                ' themselves how values other than 0 and 1 count.
                Return m_ReSaleTaxApplicable
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ReSaleTaxApplicable") Then
                    Throw New ExpressionFoundException("ReSaleTaxApplicable")
                Else
                    m_ReSaleTaxApplicable = Value
                    DirtyFields("ReSaleTaxApplicable") = "ReSaleTaxApplicable"
                    AssignmentParams("p_ReSaleTaxApplicable") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike CategoryID, CategoryCode is a String. Setting it does not update flexcategorycode or
    ''' SubCategory.
    ''' </summary>
    Public Property CategoryCode() As String
        Get
            If Not IsAffected Then
                Return m_CategoryCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CategoryCode") Then
                    Throw New ExpressionFoundException("CategoryCode")
                Else
                    m_CategoryCode = Value
                    DirtyFields("CategoryCode") = "CategoryCode"
                    AssignmentParams("p_CategoryCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' AutoMinMaxRatio has its own field, separate from MinMaxRatio. Nothing in this class decides
    ''' which of the two is used.
    ''' </summary>
    Public Property AutoMinMaxRatio() As Double
        Get
            If Not IsAffected Then
                Return m_AutoMinMaxRatio
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_AutoMinMaxRatio") Then
                    Throw New ExpressionFoundException("AutoMinMaxRatio")
                Else
                    m_AutoMinMaxRatio = Value
                    DirtyFields("AutoMinMaxRatio") = "AutoMinMaxRatio"
                    AssignmentParams("p_AutoMinMaxRatio") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' AllowDirectInward is an Integer, so values such as 2 or -1 are kept as given rather than
    ''' narrowed to a flag.
    ''' </summary>
    Public Property AllowDirectInward() As Integer
        Get
            If Not IsAffected Then
                Return m_AllowDirectInward
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_AllowDirectInward") Then
                    Throw New ExpressionFoundException("AllowDirectInward")
                Else
                    m_AllowDirectInward = Value
                    DirtyFields("AllowDirectInward") = "AllowDirectInward"
                    AssignmentParams("p_AllowDirectInward") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The Value parameter is typed Short, so a caller passing an Integer such as 40000 fails at
    ''' the conversion before this setter body runs.
    ''' </summary>
    Public Property StockType() As Short
        Get
            If Not IsAffected Then
                Return m_StockType
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Short)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_StockType") Then
                    Throw New ExpressionFoundException("StockType")
                Else
                    m_StockType = Value
                    DirtyFields("StockType") = "StockType"
                    AssignmentParams("p_StockType") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SubCategory is free text with no link to CategoryID or CategoryCode.
    ''' </summary>
    Public Property SubCategory() As String
        Get
            If Not IsAffected Then
                Return m_SubCategory
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SubCategory") Then
                    Throw New ExpressionFoundException("SubCategory")
                Else
                    m_SubCategory = Value
                    DirtyFields("SubCategory") = "SubCategory"
                    AssignmentParams("p_SubCategory") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Date set here is kept to the tick. Two assignments that differ only by time of day still
    ''' count as different values.
    ''' </summary>
    Public Property StockAdjustmentDate() As Date
        Get
            If Not IsAffected Then
                Return m_StockAdjustmentDate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_StockAdjustmentDate") Then
                    Throw New ExpressionFoundException("StockAdjustmentDate")
                Else
                    m_StockAdjustmentDate = Value
                    DirtyFields("StockAdjustmentDate") = "StockAdjustmentDate"
                    AssignmentParams("p_StockAdjustmentDate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' LPName behaves like the other String properties: Nothing is accepted, and every assignment
    ''' marks the column dirty.
    ''' </summary>
    Public Property LPName() As String
        Get
            If Not IsAffected Then
                Return m_LPName
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_LPName") Then
                    Throw New ExpressionFoundException("LPName")
                Else
                    m_LPName = Value
                    DirtyFields("LPName") = "LPName"
                    AssignmentParams("p_LPName") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This is distinct from ProductCode: each has its own field, dirty entry and p_ key, and
    ''' nothing keeps the two in step.
    ''' </summary>
    Public Property UniversalProductCode() As Integer
        Get
            If Not IsAffected Then
                Return m_UniversalProductCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_UniversalProductCode") Then
                    Throw New ExpressionFoundException("UniversalProductCode")
                Else
                    m_UniversalProductCode = Value
                    DirtyFields("UniversalProductCode") = "UniversalProductCode"
                    AssignmentParams("p_UniversalProductCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property MatchedDate() As Date
        Get
            If Not IsAffected Then
                ' MatchedDate reads as Date.MinValue when its column was NULL at load time, since
                ' the loader skips NULL columns.
                Return m_MatchedDate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_MatchedDate") Then
                    Throw New ExpressionFoundException("MatchedDate")
                Else
                    m_MatchedDate = Value
                    DirtyFields("MatchedDate") = "MatchedDate"
                    AssignmentParams("p_MatchedDate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting ProtectedProducts to True does not lock the other setters. They keep accepting
    ''' values while IsAffected is False.
    ''' </summary>
    Public Property ProtectedProducts() As Boolean
        Get
            If Not IsAffected Then
                Return m_ProtectedProducts
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ProtectedProducts") Then
                    Throw New ExpressionFoundException("ProtectedProducts")
                Else
                    m_ProtectedProducts = Value
                    DirtyFields("ProtectedProducts") = "ProtectedProducts"
                    AssignmentParams("p_ProtectedProducts") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProductFullName is stored apart from ProductName. Changing ProductName does not rebuild or
    ''' clear the full name.
    ''' </summary>
    Public Property ProductFullName() As String
        Get
            If Not IsAffected Then
                Return m_ProductFullName
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ProductFullName") Then
                    Throw New ExpressionFoundException("ProductFullName")
                Else
                    m_ProductFullName = Value
                    DirtyFields("ProductFullName") = "ProductFullName"
                    AssignmentParams("p_ProductFullName") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' BarCodeDescription is plain text; the class performs no barcode formatting or check-digit
    ''' validation.
    ''' </summary>
    Public Property BarCodeDescription() As String
        Get
            If Not IsAffected Then
                Return m_BarCodeDescription
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_BarCodeDescription") Then
                    Throw New ExpressionFoundException("BarCodeDescription")
                Else
                    m_BarCodeDescription = Value
                    DirtyFields("BarCodeDescription") = "BarCodeDescription"
                    AssignmentParams("p_BarCodeDescription") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' TempOrderNo and TempOrderDate are set independently. Assigning one does not fill or reset
    ''' the other.
    ''' </summary>
    Public Property TempOrderNo() As Integer
        Get
            If Not IsAffected Then
                Return m_TempOrderNo
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_TempOrderNo") Then
                    Throw New ExpressionFoundException("TempOrderNo")
                Else
                    m_TempOrderNo = Value
                    DirtyFields("TempOrderNo") = "TempOrderNo"
                    AssignmentParams("p_TempOrderNo") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    Public Property TempOrderDate() As Date
        Get
            If Not IsAffected Then
                ' With no temporary order recorded, the getter returns Date.MinValue, provided the
                ' column was NULL or absent from any prior load.
                Return m_TempOrderDate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_TempOrderDate") Then
                    Throw New ExpressionFoundException("TempOrderDate")
                Else
                    m_TempOrderDate = Value
                    DirtyFields("TempOrderDate") = "TempOrderDate"
                    AssignmentParams("p_TempOrderDate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SelectedSupplier is not checked against SupplierCode or AlternateSupplierCodes. Any string
    ''' is accepted.
    ''' </summary>
    Public Property SelectedSupplier() As String
        Get
            If Not IsAffected Then
                Return m_SelectedSupplier
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SelectedSupplier") Then
                    Throw New ExpressionFoundException("SelectedSupplier")
                Else
                    m_SelectedSupplier = Value
                    DirtyFields("SelectedSupplier") = "SelectedSupplier"
                    AssignmentParams("p_SelectedSupplier") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrderAllID and AllID are separate Integers with separate keys, p_OrderAllID and p_AllID.
    ''' </summary>
    Public Property OrderAllID() As Integer
        Get
            If Not IsAffected Then
                Return m_OrderAllID
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_OrderAllID") Then
                    Throw New ExpressionFoundException("OrderAllID")
                Else
                    m_OrderAllID = Value
                    DirtyFields("OrderAllID") = "OrderAllID"
                    AssignmentParams("p_OrderAllID") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SoldProductID accepts any Integer, including 0, which is also the value seen when the column
    ''' was NULL.
    ''' </summary>
    Public Property SoldProductID() As Integer
        Get
            If Not IsAffected Then
                Return m_SoldProductID
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SoldProductID") Then
                    Throw New ExpressionFoundException("SoldProductID")
                Else
                    m_SoldProductID = Value
                    DirtyFields("SoldProductID") = "SoldProductID"
                    AssignmentParams("p_SoldProductID") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' WantedBookID is independent of BatchStockforWantedBook. Neither setter touches the other
    ''' field.
    ''' </summary>
    Public Property WantedBookID() As Integer
        Get
            If Not IsAffected Then
                Return m_WantedBookID
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_WantedBookID") Then
                    Throw New ExpressionFoundException("WantedBookID")
                Else
                    m_WantedBookID = Value
                    DirtyFields("WantedBookID") = "WantedBookID"
                    AssignmentParams("p_WantedBookID") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CalculatedOrderQty is not calculated here: the class only stores what it is given or what
    ''' was loaded.
    ''' </summary>
    Public Property CalculatedOrderQty() As Double
        Get
            If Not IsAffected Then
                Return m_CalculatedOrderQty
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CalculatedOrderQty") Then
                    Throw New ExpressionFoundException("CalculatedOrderQty")
                Else
                    m_CalculatedOrderQty = Value
                    DirtyFields("CalculatedOrderQty") = "CalculatedOrderQty"
                    AssignmentParams("p_CalculatedOrderQty") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The flag does not change how BatchDescription or ExpiryDate setters behave. It is stored and
    ''' reported like any other Boolean.
    ''' </summary>
    Public Property BatchandExpiryCompulsory() As Boolean
        Get
            If Not IsAffected Then
                Return m_BatchandExpiryCompulsory
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_BatchandExpiryCompulsory") Then
                    Throw New ExpressionFoundException("BatchandExpiryCompulsory")
                Else
                    m_BatchandExpiryCompulsory = Value
                    DirtyFields("BatchandExpiryCompulsory") = "BatchandExpiryCompulsory"
                    AssignmentParams("p_BatchandExpiryCompulsory") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' BatchStockforWantedBook is a Double, so partial quantities such as 0.5 are held as given.
    ''' </summary>
    Public Property BatchStockforWantedBook() As Double
        Get
            If Not IsAffected Then
                Return m_BatchStockforWantedBook
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_BatchStockforWantedBook") Then
                    Throw New ExpressionFoundException("BatchStockforWantedBook")
                Else
                    m_BatchStockforWantedBook = Value
                    DirtyFields("BatchStockforWantedBook") = "BatchStockforWantedBook"
                    AssignmentParams("p_BatchStockforWantedBook") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' AllID is unrelated in this class to OrderAllID. An expression registered for p_AllID blocks
    ''' only this setter.
    ''' </summary>
    Public Property AllID() As Integer
        Get
            If Not IsAffected Then
                Return m_AllID
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_AllID") Then
                    Throw New ExpressionFoundException("AllID")
                Else
                    m_AllID = Value
                    DirtyFields("AllID") = "AllID"
                    AssignmentParams("p_AllID") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CalculatedOrderValue is not refreshed when CalculatedOrderQty or a price changes; it keeps
    ''' its own stored figure.
    ''' </summary>
    Public Property CalculatedOrderValue() As Double
        Get
            If Not IsAffected Then
                Return m_CalculatedOrderValue
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CalculatedOrderValue") Then
                    Throw New ExpressionFoundException("CalculatedOrderValue")
                Else
                    m_CalculatedOrderValue = Value
                    DirtyFields("CalculatedOrderValue") = "CalculatedOrderValue"
                    AssignmentParams("p_CalculatedOrderValue") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' UnitBasedBilling is a stored flag with no effect on SaleUnit or SalePrice here.
    ''' </summary>
    Public Property UnitBasedBilling() As Boolean
        Get
            If Not IsAffected Then
                Return m_UnitBasedBilling
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_UnitBasedBilling") Then
                    Throw New ExpressionFoundException("UnitBasedBilling")
                Else
                    m_UnitBasedBilling = Value
                    DirtyFields("UnitBasedBilling") = "UnitBasedBilling"
                    AssignmentParams("p_UnitBasedBilling") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting DoNotCheckStock changes no behaviour in this class; it is only recorded for the
    ''' column.
    ''' </summary>
    Public Property DoNotCheckStock() As Boolean
        Get
            If Not IsAffected Then
                Return m_DoNotCheckStock
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_DoNotCheckStock") Then
                    Throw New ExpressionFoundException("DoNotCheckStock")
                Else
                    m_DoNotCheckStock = Value
                    DirtyFields("DoNotCheckStock") = "DoNotCheckStock"
                    AssignmentParams("p_DoNotCheckStock") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' AcceptRate is kept as a Boolean; False is both the default and the value left by a NULL
    ''' column.
    ''' </summary>
    Public Property AcceptRate() As Boolean
        Get
            If Not IsAffected Then
                Return m_AcceptRate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_AcceptRate") Then
                    Throw New ExpressionFoundException("AcceptRate")
                Else
                    m_AcceptRate = Value
                    DirtyFields("AcceptRate") = "AcceptRate"
                    AssignmentParams("p_AcceptRate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' PriceLevel accepts any Integer. The class does not pick SalePrice or MRP based on it.
    ''' </summary>
    Public Property PriceLevel() As Integer
        Get
            If Not IsAffected Then
                Return m_PriceLevel
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_PriceLevel") Then
                    Throw New ExpressionFoundException("PriceLevel")
                Else
                    m_PriceLevel = Value
                    DirtyFields("PriceLevel") = "PriceLevel"
                    AssignmentParams("p_PriceLevel") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ABCSaleQty is stored as a whole number. A caller passing a fractional quantity from
    ''' non-strict code has it converted before the setter stores it.
    ''' </summary>
    Public Property ABCSaleQty() As Integer
        Get
            If Not IsAffected Then
                Return m_ABCSaleQty
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ABCSaleQty") Then
                    Throw New ExpressionFoundException("ABCSaleQty")
                Else
                    m_ABCSaleQty = Value
                    DirtyFields("ABCSaleQty") = "ABCSaleQty"
                    AssignmentParams("p_ABCSaleQty") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ABCSaleValue is likewise an Integer, so amounts are held without a fractional part.
    ''' </summary>
    Public Property ABCSaleValue() As Integer
        Get
            If Not IsAffected Then
                Return m_ABCSaleValue
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ABCSaleValue") Then
                    Throw New ExpressionFoundException("ABCSaleValue")
                Else
                    m_ABCSaleValue = Value
                    DirtyFields("ABCSaleValue") = "ABCSaleValue"
                    AssignmentParams("p_ABCSaleValue") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SkipSupplier is a single String with no relation enforced to SupplierCode or
    ''' SelectedSupplier.
    ''' </summary>
    Public Property SkipSupplier() As String
        Get
            If Not IsAffected Then
                Return m_SkipSupplier
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_SkipSupplier") Then
                    Throw New ExpressionFoundException("SkipSupplier")
                Else
                    m_SkipSupplier = Value
                    DirtyFields("SkipSupplier") = "SkipSupplier"
                    AssignmentParams("p_SkipSupplier") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Type.GetProperty is case-sensitive by default, so GetProperties finds this property only
    ''' under the key "flexcategorycode", not "FlexCategoryCode".
    ''' </summary>
    Public Property flexcategorycode() As Boolean
        Get
            If Not IsAffected Then
                Return m_flexcategorycode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_flexcategorycode") Then
                    Throw New ExpressionFoundException("flexcategorycode")
                Else
                    m_flexcategorycode = Value
                    DirtyFields("flexcategorycode") = "flexcategorycode"
                    AssignmentParams("p_flexcategorycode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ModifiedDate is not stamped automatically when another setter runs; it changes only when
    ''' assigned or loaded.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields("ModifiedDate") = "ModifiedDate"
                    AssignmentParams("p_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CreatedbyUser is a plain String, not filled by either constructor.
    ''' </summary>
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                Else
                    m_CreatedbyUser = Value
                    DirtyFields("CreatedbyUser") = "CreatedbyUser"
                    AssignmentParams("p_CreatedbyUser") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Like ModifiedDate, ModifiedbyUser must be set explicitly; other setters leave it alone.
    ''' </summary>
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                Else
                    m_ModifiedbyUser = Value
                    DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                    AssignmentParams("p_ModifiedbyUser") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ImportedDate and IsImported are independent. Setting IsImported to True does not fill
    ''' ImportedDate.
    ''' </summary>
    Public Property ImportedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ImportedDate
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ImportedDate") Then
                    Throw New ExpressionFoundException("ImportedDate")
                Else
                    m_ImportedDate = Value
                    DirtyFields("ImportedDate") = "ImportedDate"
                    AssignmentParams("p_ImportedDate") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsImported may be True while ImportedDate still holds Date.MinValue, since nothing keeps the
    ''' two consistent.
    ''' </summary>
    Public Property IsImported() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsImported
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_IsImported") Then
                    Throw New ExpressionFoundException("IsImported")
                Else
                    m_IsImported = Value
                    DirtyFields("IsImported") = "IsImported"
                    AssignmentParams("p_IsImported") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' FileName is stored as given; the class does not open, check or normalise any path.
    ''' </summary>
    Public Property FileName() As String
        Get
            If Not IsAffected Then
                Return m_FileName
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_FileName") Then
                    Throw New ExpressionFoundException("FileName")
                Else
                    m_FileName = Value
                    DirtyFields("FileName") = "FileName"
                    AssignmentParams("p_FileName") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CommodityCode is an unvalidated String, marked dirty on every assignment.
    ''' </summary>
    Public Property CommodityCode() As String
        Get
            If Not IsAffected Then
                Return m_CommodityCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_CommodityCode") Then
                    Throw New ExpressionFoundException("CommodityCode")
                Else
                    m_CommodityCode = Value
                    DirtyFields("CommodityCode") = "CommodityCode"
                    AssignmentParams("p_CommodityCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' IsInActive = True does not stop reads or writes: only IsAffected does.
    ''' </summary>
    Public Property IsInActive() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsInActive
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_IsInActive") Then
                    Throw New ExpressionFoundException("IsInActive")
                Else
                    m_IsInActive = Value
                    DirtyFields("IsInActive") = "IsInActive"
                    AssignmentParams("p_IsInActive") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' UnitDescOld is set only through this property, SetProperties or a load, never as a side
    ''' effect of UnitDescription.
    ''' </summary>
    Public Property UnitDescOld() As String
        Get
            If Not IsAffected Then
                Return m_UnitDescOld
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_UnitDescOld") Then
                    Throw New ExpressionFoundException("UnitDescOld")
                Else
                    m_UnitDescOld = Value
                    DirtyFields("UnitDescOld") = "UnitDescOld"
                    AssignmentParams("p_UnitDescOld") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ToBeVerified is a stored flag; the class performs no verification when it is True.
    ''' </summary>
    Public Property ToBeVerified() As Boolean
        Get
            If Not IsAffected Then
                Return m_ToBeVerified
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ToBeVerified") Then
                    Throw New ExpressionFoundException("ToBeVerified")
                Else
                    m_ToBeVerified = Value
                    DirtyFields("ToBeVerified") = "ToBeVerified"
                    AssignmentParams("p_ToBeVerified") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProductNameOld changes only when assigned or loaded, so after ProductName = "X" it still
    ''' holds the earlier value.
    ''' </summary>
    Public Property ProductNameOld() As String
        Get
            If Not IsAffected Then
                Return m_ProductNameOld
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ProductNameOld") Then
                    Throw New ExpressionFoundException("ProductNameOld")
                Else
                    m_ProductNameOld = Value
                    DirtyFields("ProductNameOld") = "ProductNameOld"
                    AssignmentParams("p_ProductNameOld") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' DivisionCode is free text with no relation to ManufacturerCode enforced here.
    ''' </summary>
    Public Property DivisionCode() As String
        Get
            If Not IsAffected Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_DivisionCode") Then
                    Throw New ExpressionFoundException("DivisionCode")
                Else
                    m_DivisionCode = Value
                    DirtyFields("DivisionCode") = "DivisionCode"
                    AssignmentParams("p_DivisionCode") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Strength is kept as a String, so values such as "500" are not parsed into numbers.
    ''' </summary>
    Public Property Strength() As String
        Get
            If Not IsAffected Then
                Return m_Strength
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_Strength") Then
                    Throw New ExpressionFoundException("Strength")
                Else
                    m_Strength = Value
                    DirtyFields("Strength") = "Strength"
                    AssignmentParams("p_Strength") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Its parameter key is p_ToBeVerified2, distinct from p_ToBeVerified, so an expression on one
    ''' leaves the other settable.
    ''' </summary>
    Public Property ToBeVerified2() As Boolean
        Get
            If Not IsAffected Then
                Return m_ToBeVerified2
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("p_ToBeVerified2") Then
                    Throw New ExpressionFoundException("ToBeVerified2")
                Else
                    m_ToBeVerified2 = Value
                    DirtyFields("ToBeVerified2") = "ToBeVerified2"
                    AssignmentParams("p_ToBeVerified2") = Value
                End If
            Else
                Throw New NoCurrentUniversalProductException()
            End If
        End Set
    End Property
#End Region

#Region " Friend Constructors "
    ''' <summary>
    ''' Protected, so only derived classes construct instances. The Transaction parameter defaults
    ''' to Nothing when omitted, and both arguments go straight to GenericWrapper.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, Optional ByVal Transaction As System.Data.Common.DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor returns, so any work done inside
        ' MyBase.New sees Table's earlier value, not "UniversalProducts".
        Table = "UniversalProducts"
    End Sub

    ''' <summary>
    ''' Condition, IsLockRequired and LockType are passed to the base constructor unchanged; this
    ''' class does not read them itself.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.Common.DbConnection, ByVal Transaction As System.Data.Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        ' The same assignment as in the other constructor, made after the base constructor
        ' returns, so both construction paths end with Table set to "UniversalProducts".
        Table = "UniversalProducts"
    End Sub
#End Region

#Region "  Overridable Friend Methods : Common To All Concrete Enterprise Classes "
    ''' <summary>
    ''' Copies the current reader row into the fields directly, bypassing the setters. A load
    ''' therefore checks neither IsAffected nor ExpressionParams and adds nothing to DirtyFields or
    ''' AssignmentParams. The reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' GetOrdinal is called twice per column, once for the NULL test and once for the
            ' value. Each name must exist in the result set, because IDataReader.GetOrdinal throws
            ' IndexOutOfRangeException for an unknown column. Assigning the Object from GetValue
            ' relies on Visual Basic's implicit conversion, so a Decimal 15 becomes Integer 15.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then m_ProductName = Reader.GetValue(Reader.GetOrdinal("ProductName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryID")) Then m_CategoryID = Reader.GetValue(Reader.GetOrdinal("CategoryID"))
            ' A NULL column skips the assignment entirely, so the field keeps whatever it held
            ' before. On a reused instance, that can be a value from an earlier row rather than
            ' the default.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then m_ManufacturerCode = Reader.GetValue(Reader.GetOrdinal("ManufacturerCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateSupplierCodes")) Then m_AlternateSupplierCodes = Reader.GetValue(Reader.GetOrdinal("AlternateSupplierCodes"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateProductCodes")) Then m_AlternateProductCodes = Reader.GetValue(Reader.GetOrdinal("AlternateProductCodes"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitDescription")) Then m_UnitDescription = Reader.GetValue(Reader.GetOrdinal("UnitDescription"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BulkDescription")) Then m_BulkDescription = Reader.GetValue(Reader.GetOrdinal("BulkDescription"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageInformation")) Then m_PackageInformation = Reader.GetValue(Reader.GetOrdinal("PackageInformation"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MinimumStockLevel")) Then m_MinimumStockLevel = Reader.GetValue(Reader.GetOrdinal("MinimumStockLevel"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MaximumStockLevel")) Then m_MaximumStockLevel = Reader.GetValue(Reader.GetOrdinal("MaximumStockLevel"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MinMaxRatio")) Then m_MinMaxRatio = Reader.GetValue(Reader.GetOrdinal("MinMaxRatio"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductType")) Then m_ProductType = Reader.GetValue(Reader.GetOrdinal("ProductType"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleCode")) Then m_ScheduleCode = Reader.GetValue(Reader.GetOrdinal("ScheduleCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxID")) Then m_TaxID = Reader.GetValue(Reader.GetOrdinal("TaxID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("StandardMargin")) Then m_StandardMargin = Reader.GetValue(Reader.GetOrdinal("StandardMargin"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROPRatio")) Then m_ROPRatio = Reader.GetValue(Reader.GetOrdinal("ROPRatio"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CostCentre")) Then m_CostCentre = Reader.GetValue(Reader.GetOrdinal("CostCentre"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderUnit")) Then m_OrderUnit = Reader.GetValue(Reader.GetOrdinal("OrderUnit"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CashDiscountEligibility")) Then m_CashDiscountEligibility = Reader.GetValue(Reader.GetOrdinal("CashDiscountEligibility"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeScheme")) Then m_FreeScheme = Reader.GetValue(Reader.GetOrdinal("FreeScheme"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionID")) Then m_TransactionID = Reader.GetValue(Reader.GetOrdinal("TransactionID"))
            ' On a numeric column, Visual Basic's conversion to Boolean turns any nonzero value
            ' into True, so a stored 2 loads as True rather than raising an error.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowFractions")) Then m_AllowFractions = Reader.GetValue(Reader.GetOrdinal("AllowFractions"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockReceived")) Then m_StockReceived = Reader.GetValue(Reader.GetOrdinal("StockReceived"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OfferType")) Then m_OfferType = Reader.GetValue(Reader.GetOrdinal("OfferType"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeUnit")) Then m_FreeUnit = Reader.GetValue(Reader.GetOrdinal("FreeUnit"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = Reader.GetValue(Reader.GetOrdinal("TotalAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then m_TotalTax = Reader.GetValue(Reader.GetOrdinal("TotalTax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then m_SurchargeBeforeTax = Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then m_SurchargeAfterTax = Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockCheckDate")) Then m_StockCheckDate = Reader.GetValue(Reader.GetOrdinal("StockCheckDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then m_OrderQuantity = Reader.GetValue(Reader.GetOrdinal("OrderQuantity"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MarkForOrder")) Then m_MarkForOrder = Reader.GetValue(Reader.GetOrdinal("MarkForOrder"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PackageID")) Then m_PackageID = Reader.GetValue(Reader.GetOrdinal("PackageID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Weight")) Then m_Weight = Reader.GetValue(Reader.GetOrdinal("Weight"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitOfMeasure")) Then m_UnitOfMeasure = Reader.GetValue(Reader.GetOrdinal("UnitOfMeasure"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BookProductCode")) Then m_BookProductCode = Reader.GetValue(Reader.GetOrdinal("BookProductCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReSaleTaxApplicable")) Then m_ReSaleTaxApplicable = Reader.GetValue(Reader.GetOrdinal("ReSaleTaxApplicable"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) Then m_CategoryCode = Reader.GetValue(Reader.GetOrdinal("CategoryCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoMinMaxRatio")) Then m_AutoMinMaxRatio = Reader.GetValue(Reader.GetOrdinal("AutoMinMaxRatio"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllowDirectInward")) Then m_AllowDirectInward = Reader.GetValue(Reader.GetOrdinal("AllowDirectInward"))
            ' A stored 40000 cannot fit the Short field. The conversion raises OverflowException
            ' and ends the load at this column.
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockType")) Then m_StockType = Reader.GetValue(Reader.GetOrdinal("StockType"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SubCategory")) Then m_SubCategory = Reader.GetValue(Reader.GetOrdinal("SubCategory"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("StockAdjustmentDate")) Then m_StockAdjustmentDate = Reader.GetValue(Reader.GetOrdinal("StockAdjustmentDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LPName")) Then m_LPName = Reader.GetValue(Reader.GetOrdinal("LPName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UniversalProductCode")) Then m_UniversalProductCode = Reader.GetValue(Reader.GetOrdinal("UniversalProductCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("MatchedDate")) Then m_MatchedDate = Reader.GetValue(Reader.GetOrdinal("MatchedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProtectedProducts")) Then m_ProtectedProducts = Reader.GetValue(Reader.GetOrdinal("ProtectedProducts"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductFullName")) Then m_ProductFullName = Reader.GetValue(Reader.GetOrdinal("ProductFullName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BarCodeDescription")) Then m_BarCodeDescription = Reader.GetValue(Reader.GetOrdinal("BarCodeDescription"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempOrderNo")) Then m_TempOrderNo = Reader.GetValue(Reader.GetOrdinal("TempOrderNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TempOrderDate")) Then m_TempOrderDate = Reader.GetValue(Reader.GetOrdinal("TempOrderDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectedSupplier")) Then m_SelectedSupplier = Reader.GetValue(Reader.GetOrdinal("SelectedSupplier"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderAllID")) Then m_OrderAllID = Reader.GetValue(Reader.GetOrdinal("OrderAllID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SoldProductID")) Then m_SoldProductID = Reader.GetValue(Reader.GetOrdinal("SoldProductID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("WantedBookID")) Then m_WantedBookID = Reader.GetValue(Reader.GetOrdinal("WantedBookID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CalculatedOrderQty")) Then m_CalculatedOrderQty = Reader.GetValue(Reader.GetOrdinal("CalculatedOrderQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchandExpiryCompulsory")) Then m_BatchandExpiryCompulsory = Reader.GetValue(Reader.GetOrdinal("BatchandExpiryCompulsory"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BatchStockforWantedBook")) Then m_BatchStockforWantedBook = Reader.GetValue(Reader.GetOrdinal("BatchStockforWantedBook"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AllID")) Then m_AllID = Reader.GetValue(Reader.GetOrdinal("AllID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CalculatedOrderValue")) Then m_CalculatedOrderValue = Reader.GetValue(Reader.GetOrdinal("CalculatedOrderValue"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitBasedBilling")) Then m_UnitBasedBilling = Reader.GetValue(Reader.GetOrdinal("UnitBasedBilling"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DoNotCheckStock")) Then m_DoNotCheckStock = Reader.GetValue(Reader.GetOrdinal("DoNotCheckStock"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptRate")) Then m_AcceptRate = Reader.GetValue(Reader.GetOrdinal("AcceptRate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) Then m_PriceLevel = Reader.GetValue(Reader.GetOrdinal("PriceLevel"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ABCSaleQty")) Then m_ABCSaleQty = Reader.GetValue(Reader.GetOrdinal("ABCSaleQty"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ABCSaleValue")) Then m_ABCSaleValue = Reader.GetValue(Reader.GetOrdinal("ABCSaleValue"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SkipSupplier")) Then m_SkipSupplier = Reader.GetValue(Reader.GetOrdinal("SkipSupplier"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("flexcategorycode")) Then m_flexcategorycode = Reader.GetValue(Reader.GetOrdinal("flexcategorycode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) Then m_ImportedDate = Reader.GetValue(Reader.GetOrdinal("ImportedDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then m_IsImported = Reader.GetValue(Reader.GetOrdinal("IsImported"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CommodityCode")) Then m_CommodityCode = Reader.GetValue(Reader.GetOrdinal("CommodityCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsInActive")) Then m_IsInActive = Reader.GetValue(Reader.GetOrdinal("IsInActive"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("UnitDescOld")) Then m_UnitDescOld = Reader.GetValue(Reader.GetOrdinal("UnitDescOld"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToBeVerified")) Then m_ToBeVerified = Reader.GetValue(Reader.GetOrdinal("ToBeVerified"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProductNameOld")) Then m_ProductNameOld = Reader.GetValue(Reader.GetOrdinal("ProductNameOld"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Strength")) Then m_Strength = Reader.GetValue(Reader.GetOrdinal("Strength"))
            ' This is the last column read; the method returns nothing and reports no count of
            ' columns loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToBeVerified2")) Then m_ToBeVerified2 = Reader.GetValue(Reader.GetOrdinal("ToBeVerified2"))

        Catch ex As Exception
            ' The caught exception object is rethrown to the caller. Fields assigned before the
            ' failing column keep their new values, so a failed load can leave a mix of new and
            ' previous data.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Shadows hides any base GenericWrapper member of the same name, so a call through a
    ''' GenericWrapper-typed reference reaches the base version instead. Unlike the property
    ''' setters, this checks neither IsAffected nor ExpressionParams and leaves every m_ field
    ''' unchanged. After SetProperties sets "SalePrice" to 12, SalePrice and GetProperties still
    ''' return the old field value.
    ''' </summary>
    Public Shadows Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim sKey As String
            ' Keys are expected to be property names, optionally containing spaces. An empty table
            ' makes no changes.
            For Each sKey In PropertyTable.Keys
                ' Concatenating with empty strings leaves the key as it was. The DirtyFields entry
                ' keeps any spaces: "Sale Price" is recorded as "Sale Price", not "SalePrice".
                DirtyFields(sKey) = "" & sKey & ""
                ' Spaces are stripped only for the parameter name, so the key "Sale Price" yields
                ' AssignmentParams("p_SalePrice"), matching the name a property setter would use.
                AssignmentParams("p_" & Replace(sKey.ToString, " ", "")) = PropertyTable(sKey)
            Next
        Catch ex As Exception
            ' Rethrows the same exception object. Keys processed before the failure stay recorded
            ' in DirtyFields and AssignmentParams.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The caller supplies a Hashtable whose keys name properties; each value is replaced in place
    ''' with the property's current value. Values come through the getters, so they reflect the m_
    ''' fields, not pending AssignmentParams entries.
    ''' </summary>
    Public Shadows Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropCollection As New Hashtable
        Dim sKey As String
        Dim pi As System.Reflection.PropertyInfo
        Dim ot As System.Type
        Try
            ' GetType returns the runtime type, so public properties declared in a derived class,
            ' or any other public property of that type, can be read as well as the product
            ' columns.
            ot = Me.GetType()
            ' Setting PropertyTable(sKey) while enumerating PropertyTable.Keys would invalidate
            ' the Hashtable enumerator and throw InvalidOperationException. The keys are therefore
            ' copied into PropCollection first, and that copy is enumerated instead.
            For Each sKey In PropertyTable.Keys
                PropCollection.Add(sKey, PropertyTable(sKey))
            Next
            ' Enumeration order of a Hashtable is unspecified. If a later key fails, which earlier
            ' entries were already overwritten cannot be predicted.
            For Each sKey In PropCollection.Keys
                ' Type.GetProperty matches public property names case-sensitively, so "Product
                ' Name" finds ProductName, while "product name" finds nothing and leads to the
                ' PropertyNotFoundException below.
                pi = ot.GetProperty(Replace(sKey, " ", ""))
                If Not pi Is Nothing Then
                    ' GetValue runs the property getter. While IsAffected is True it fails, and
                    ' reflection delivers that failure wrapped in a TargetInvocationException
                    ' rather than as NoCurrentUniversalProductException itself.
                    PropertyTable(sKey) = pi.GetValue(Me, Nothing)
                Else
                    ' The first unknown key stops the loop. The message and type argument name
                    ' UniversalProduct whatever the runtime type is, and the property argument is
                    ' the key with spaces removed.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(sKey, " ", "") & " in type UniversalProduct", Replace(sKey, " ", ""), "UniversalProduct")
                End If
            Next

        Catch ex As Exception
            ' Rethrows the caught exception object, whether it is the PropertyNotFoundException
            ' above or a failure from reflection; values already written into PropertyTable stay
            ' there.
            Throw ex
        End Try
    End Sub
#End Region

End Class
