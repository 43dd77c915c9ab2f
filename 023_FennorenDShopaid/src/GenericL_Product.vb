Imports Fennoren
Imports System.Reflection
''' <summary>
''' Abstract base for one row of the L_Products table; only derived classes can be created.
''' Every public property refuses access once IsAffected is True. Every setter records the write
''' in DirtyFields and AssignmentParams, which come from GenericWrapper.
''' </summary>
<Serializable()>Public MustInherit Class GenericL_Product
	Inherits GenericWrapper
#Region "Member Variables"
	Private m_ProductCode As Integer
	''' <summary>
	''' Starts as Nothing, not an empty string, so ProductName on a fresh, unloaded object returns
	''' Nothing, and calling a string method on that result throws NullReferenceException.
	''' </summary>
	Private m_ProductName As String
	''' <summary>
	''' Filled on load through a String conversion. A numeric column value such as 7 arrives as "7",
	''' so comparisons against this field are text comparisons, not numeric ones.
	''' </summary>
	Private m_DivisionCode As String
	''' <summary>
	''' Only its own property setter and the load method write this field. Changing its type means
	''' changing the field, the property signature and the CType target in
	''' SetFieldValuesToFieldMembers together.
	''' </summary>
	Private m_ManufacturerCode As String
	''' <summary>
	''' Holds one supplier code as text. The plural field that follows is a separate column and is
	''' never updated from this one by the setter or the load.
	''' </summary>
	Private m_SupplierCode As String
	''' <summary>
	''' Kept exactly as the column gives it. Separators, spaces and order inside the text pass
	''' through the load and the setter unchanged.
	''' </summary>
	Private m_AlternateSupplierCodes As String
	''' <summary>
	''' Text, while the two numeric product codes near it are Integer. Converting between the text
	''' and numeric codes is left to callers; this class does not do it.
	''' </summary>
	Private m_AlternateProductCode As String
	''' <summary>
	''' Zero is both the type default and a storable code. After a load, a 0 here cannot tell a
	''' stored 0 apart from a NULL column read into a fresh object.
	''' </summary>
	Private m_UniversalProductCode As Integer
	Private m_BookProductCode As Integer
	''' <summary>
	''' Text with no format enforced. Whatever length the column allows can be loaded, set and
	''' queued without a check here.
	''' </summary>
	Private m_OldCode As String
	''' <summary>
	''' Boolean, so a column that held more than two states collapses to True or False on load. The
	''' extra states cannot be written back through the setter.
	''' </summary>
	Private m_ProtectedProducts As Boolean
	''' <summary>
	''' Independent text field. The load fills it from its own column and never copies it from
	''' ProductName.
	''' </summary>
	Private m_ProductFullName As String
	''' <summary>
	''' Integer code. Its description lives in a separate String field, and nothing in this class
	''' keeps the two in step.
	''' </summary>
	Private m_UnitOfMeasure As Integer
	Private m_UnitDescription As String
	Private m_BulkDescription As String
	Private m_BarCodeDescription As String
	Private m_PackageInformation As String
	Private m_PackageId As Integer
	''' <summary>
	''' A negative or zero weight is accepted by the setter and by the load. No sign or range check
	''' happens anywhere in this class.
	''' </summary>
	Private m_Weight As Double
	Private m_AllowFractions As Boolean
	Private m_MinimumStockLevel As Double
	Private m_MaximumStockLevel As Double
	''' <summary>
	''' Separate from the minimum and maximum levels. Setting it changes neither of them, and
	''' nothing here compares it with TotalStock.
	''' </summary>
	Private m_ReorderLevel As Double
	Private m_MinMaxRatio As Double
	Private m_AutoMinMaxRatio As Double
	Private m_ScheduleCode As Integer
	Private m_RopRatio As Double
	''' <summary>
	''' Double. A price such as 19.99 loaded from a decimal column is held as the nearest binary
	''' value, so an equality test against a literal can fail where a tolerance test would pass.
	''' </summary>
	Private m_MRP As Double
	Private m_PurchasePrice As Double
	Private m_PurchaseUnit As Double
	Private m_PurchaseTaxCode As Integer
	Private m_AllowDirectInward As Boolean
	''' <summary>
	''' Loaded and set independently of PurchasePrice and MRP. No price in this class is computed
	''' from another.
	''' </summary>
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	Private m_SalesTaxCode As Integer
	Private m_StockReceived As Double
	''' <summary>
	''' Double running figure. The class neither adds StockReceived to it nor subtracts sales from
	''' it; it holds only what was loaded or set.
	''' </summary>
	Private m_TotalStock As Double
	''' <summary>
	''' Short, unlike the other numeric codes; the range limit applies both to the setter
	''' argument and on load.
	''' </summary>
	Private m_StockType As Short
	''' <summary>
	''' Date fields hold Date.MinValue until they are loaded from a non-NULL column or set.
	''' </summary>
	Private m_StockCheckDate As Date
	Private m_StockAdjustmentDate As Date
	''' <summary>
	''' Free text, separate from the Integer ProductRemark field further down.
	''' </summary>
	Private m_Remarks As String
	Private m_CostCentre As Integer
	Private m_ProductType As Integer
	Private m_TaxAmount As Double
	Private m_TaxId As Integer
	Private m_ResaleTaxApplicable As Boolean
	Private m_CstOtherTax As String
	Private m_TotalTax As Double
	Private m_ItemCost As Double
	''' <summary>
	''' Date.MinValue on a fresh object until a non-NULL column is loaded or the setter runs. A
	''' caller testing for "no expiry" has to compare against that value.
	''' </summary>
	Private m_ExpiryDate As Date
	Private m_BatchDescription As String
	Private m_FreeScheme As Boolean
	Private m_CashDiscountEligibility As Boolean
	Private m_DiscountPerAllowInBill As Double
	Private m_Discount As Double
	Private m_TotalAmount As Double
	Private m_StandardMargin As Double
	Private m_Margin As Double
	Private m_MarginId As Integer
	Private m_ExpectedMargin As Double
	Private m_SurchargeBeforeTax As Double
	Private m_SurchargeAfterTax As Double
	''' <summary>
	''' Integer paired in meaning with TempOrderDate, but loaded and set on its own, so one can
	''' change while the other keeps an earlier value.
	''' </summary>
	Private m_TempOrderNo As Integer
	Private m_TempOrderDate As Date
	Private m_OrderUnit As Double
	Private m_OrderQuantity As Double
	Private m_MarkForOrder As Boolean
	Private m_OrderAllId As Integer
	Private m_CalculateOrderQty As Double
	Private m_SubLocation As String
	Private m_CategoryCode As String
	Private m_SubCategory As String
	Private m_FlexCategoryCode As Integer
	Private m_ABCSaleQty As Double
	Private m_ABCSaleValue As Double
	''' <summary>
	''' Integer, so a factor held as a fraction in the column is rounded on load and the fractional
	''' part cannot be stored here.
	''' </summary>
	Private m_ConvertionFactor As Integer
	Private m_ConvertionUnitDesc As String
	Private m_TransactionId As Integer
	Private m_SoldProductId As Integer
	Private m_WantedBookId As Integer
	''' <summary>
	''' Integer id, distinct from OrderAllId. Each has its own column, field and parameter key.
	''' </summary>
	Private m_AllId As Integer
	Private m_BatchAndExpiryCompulsory As Boolean
	Private m_BatchStockForWantedBook As Boolean
	Private m_UnitBasedBilling As Boolean
	Private m_DoNotCheckStock As Boolean
	Private m_AcceptRate As Boolean
	''' <summary>
	''' A Boolean despite its name. A column holding numbered levels would lose which level it was,
	''' because only zero versus nonzero survives the conversion.
	''' </summary>
	Private m_PriceLevel As Boolean
	Private m_LastQuotePrice As Double
	Private m_PriceChange As Double
	Private m_CommodityCode As String
	Private m_InstitutePrice As Double
	Private m_CtrlOrDCtrlProduct As Boolean
	Private m_ImportedDate As Date
	''' <summary>
	''' Flag loaded and set apart from ImportedDate, so a row can hold a date with this flag False
	''' or the reverse.
	''' </summary>
	Private m_IsImported As Boolean
	Private m_FileName As String
	''' <summary>
	''' Capital "LP" here, while LpPackageInformation uses "Lp". Reflection lookups by name are
	''' case-sensitive, so the exact spelling matters.
	''' </summary>
	Private m_LPName As String
	Private m_GodownNumber As Integer
	''' <summary>
	''' Not stamped by this class. It stays Date.MinValue on a fresh object until loaded or set.
	''' </summary>
	Private m_CreationDate As Date
	Private m_CreatedbyUser As String
	Private m_ModifiedDate As Date
	Private m_ModifiedbyUser As String
	''' <summary>
	''' Byte rather than Boolean. The property type and the load conversion must stay Byte to
	''' match.
	''' </summary>
	Private m_isActive As Byte
	Private m_AllowExpiryClaim As Boolean
	Private m_BrandCode As Integer
	''' <summary>
	''' Byte as well; kept in step with its property and its load line.
	''' </summary>
	Private m_FreeSchemeBasedon As Byte
	Private m_DoNotCheckCostInBill As Boolean
	''' <summary>
	''' Integer code with no lookup or validation against any list in this class.
	''' </summary>
	Private m_ProductGroupCode As Integer
	Private m_ProductStrengthCode As Integer
	Private m_PackingCode As Integer
	Private m_ComputedMinStock As Double
	Private m_ComputedMaxStock As Double
	Private m_ProductRemark As Integer
	Private m_ProductDrugCode As Integer
	Private m_IsMatrixProduct As Boolean
	''' <summary>
	''' The first of five independent Integer counts. Each is loaded from its own column and queued
	''' under its own parameter key.
	''' </summary>
	Private m_AttributeCount1 As Integer
	Private m_AttributeCount2 As Integer
	Private m_AttributeCount3 As Integer
	Private m_AttributeCount4 As Integer
	Private m_AttributeCount5 As Integer
	''' <summary>
	''' Double percentage with no range check. A value of 150 or -5 is stored and queued as given.
	''' </summary>
	Private m_DefaultDiscountPercentage As Double
	Private m_DonotPrintBarcode As Boolean
	Private m_ProductLevelDiscount As Boolean
	''' <summary>
	''' Stored apart from MarkDown and SalePrice. Neither markup field changes the price when set or
	''' loaded.
	''' </summary>
	Private m_Markup As Double
	Private m_MarkDown As Double
	Private m_ReworkSalePrice As Boolean
	Private m_MultipleInput As Boolean
	Private m_LpPackageInformation As String
	Private m_AllowNegativeStock As Boolean
	''' <summary>
	''' Full Date value, separate from m_OrderTime. The two are not combined into one moment
	''' anywhere here.
	''' </summary>
	Private m_OrderDate As Date
	''' <summary>
	''' OrderTime is a full Date, not a time-only type.
	''' </summary>
	Private m_OrderTime As Date
	Private m_RateGroupCode As Integer
	Private m_ConversionCaseLot As Integer
	Private m_ShippingLot As String
	Private m_AllowExpiryReplacement As Boolean
	Private m_NoOfMonthExpiryAllowed As Integer
	Private m_ProductDiscountEligibility As Boolean
	Private m_ScheduleTypeCode As Integer
	''' <summary>
	''' Text code, so any leading zeros present in the column text survive, whereas a numeric column
	''' would lose them during the String conversion.
	''' </summary>
	Private m_AIOCDProductCode As String
	Private m_FreeQuantity As Double
	Private m_DiscountType As Integer
	Private m_DiscountValue As Double
	Private m_HasProductOrderAttribute As Boolean
	Private m_FirstPODate As Date
	Private m_SaleprcieAndMrpCalcPercent As Double
	Private m_IsGiftVoucherProducts As Boolean
	Private m_AcceptRange4SerialNumber As Boolean
	Private m_GiftVoucherDenomination As Integer
	''' <summary>
	''' The only 64-bit field.
	''' </summary>
	Private m_Subclasscode As Long
	Private m_BarCodeFromWeighingMachine As Boolean
	''' <summary>
	''' Integer rather than Boolean, so the load can bring in values other than 0 and 1. The setter
	''' accepts any Int32.
	''' </summary>
	Private m_CheckCostInReturn As Integer
	Private m_FrequentSaleProduct As Boolean
	''' <summary>
	''' Last field in the record and the last column read by SetFieldValuesToFieldMembers.
	''' </summary>
	Private m_OrgCode As Integer
#End Region

#Region "ColumnHeaders"

#End Region

#Region "Properties"
	''' <summary>
	''' The pattern shown here repeats for every property. Getters throw
	''' NoCurrentL_ProductException once IsAffected is True, and that includes reads made
	''' through GetProperties.
	''' </summary>
	Public Property ProductCode() As Integer
		Get
			' IsAffected is checked on every read, not cached. A value that was readable becomes
			' an exception as soon as IsAffected turns True, so a caller that needs values
			' afterwards must copy them first.
			If Me.IsAffected = False Then
				Return m_ProductCode
			Else
				' This exception carries no column name. Unlike ExpressionFoundException, it does
				' not tell the caller which property was touched.
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			' Setters throw the same exception when IsAffected is True, so the record can be
			' neither read nor written after that point.
			If Me.IsAffected = False Then
				' A column that already has an entry in ExpressionParams cannot also take a
				' plain value. Because this check runs before the assignment, a rejected set
				' leaves the field, DirtyFields and AssignmentParams untouched.
				If Me.ExpressionParams.ContainsKey("@param_ProductCode") Then
					' The exception names the column without the @param_ prefix, while the
					' ExpressionParams key tested just above includes it.
					Throw New Fennoren.ExpressionFoundException("ProductCode")
				End If
				m_ProductCode = Value
				' The column is marked dirty even when Value equals the current value; no
				' comparison is made.
				Me.DirtyFields("ProductCode") = "ProductCode"
				' The indexer replaces any earlier pending value, so repeated sets leave one
				' entry holding the last value.
				Me.AssignmentParams("@param_ProductCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String. Nothing is accepted and queued as is, while a NULL column on load keeps the
	''' previous text.
	''' </summary>
	Public Property ProductName() As String
		Get
			If Me.IsAffected = False Then
				Return m_ProductName
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			' IsAffected is tested before ExpressionParams. On an affected record the caller
			' therefore gets NoCurrentL_ProductException even when an expression is also queued
			' for this column.
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductName") Then
					Throw New Fennoren.ExpressionFoundException("ProductName")
				End If
				m_ProductName = Value
				' DirtyFields is keyed by the bare property name, while AssignmentParams uses the
				' @param_ prefix. Code that reads both collections must add or strip the prefix to
				' match entries.
				Me.DirtyFields("ProductName") = "ProductName"
				Me.AssignmentParams("@param_ProductName") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' A String although named a code, so values compare as text.
	''' </summary>
	Public Property DivisionCode() As String
		Get
			If Me.IsAffected = False Then
				Return m_DivisionCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then
					Throw New Fennoren.ExpressionFoundException("DivisionCode")
				End If
				m_DivisionCode = Value
				Me.DirtyFields("DivisionCode") = "DivisionCode"
				Me.AssignmentParams("@param_DivisionCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String code, so "01" and "1" are distinct values here.
	''' </summary>
	Public Property ManufacturerCode() As String
		Get
			If Me.IsAffected = False Then
				Return m_ManufacturerCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
					Throw New Fennoren.ExpressionFoundException("ManufacturerCode")
				End If
				m_ManufacturerCode = Value
				Me.DirtyFields("ManufacturerCode") = "ManufacturerCode"
				Me.AssignmentParams("@param_ManufacturerCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	Public Property SupplierCode() As String
		Get
			If Me.IsAffected = False Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
					Throw New Fennoren.ExpressionFoundException("SupplierCode")
				End If
				m_SupplierCode = Value
				Me.DirtyFields("SupplierCode") = "SupplierCode"
				Me.AssignmentParams("@param_SupplierCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' One String despite the plural name; this class does not split or parse its contents.
	''' </summary>
	Public Property AlternateSupplierCodes() As String
		Get
			If Me.IsAffected = False Then
				Return m_AlternateSupplierCodes
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AlternateSupplierCodes") Then
					Throw New Fennoren.ExpressionFoundException("AlternateSupplierCodes")
				End If
				m_AlternateSupplierCodes = Value
				Me.DirtyFields("AlternateSupplierCodes") = "AlternateSupplierCodes"
				Me.AssignmentParams("@param_AlternateSupplierCodes") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' A String, unlike ProductCode and UniversalProductCode, which are Integer.
	''' </summary>
	Public Property AlternateProductCode() As String
		Get
			If Me.IsAffected = False Then
				Return m_AlternateProductCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AlternateProductCode") Then
					Throw New Fennoren.ExpressionFoundException("AlternateProductCode")
				End If
				m_AlternateProductCode = Value
				Me.DirtyFields("AlternateProductCode") = "AlternateProductCode"
				Me.AssignmentParams("@param_AlternateProductCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer, so a stored value above 2,147,483,647 throws OverflowException on load.
	''' </summary>
	Public Property UniversalProductCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_UniversalProductCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_UniversalProductCode") Then
					Throw New Fennoren.ExpressionFoundException("UniversalProductCode")
				End If
				m_UniversalProductCode = Value
				Me.DirtyFields("UniversalProductCode") = "UniversalProductCode"
				Me.AssignmentParams("@param_UniversalProductCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer. A NULL column on a fresh object reads back as 0, the same as a stored 0.
	''' </summary>
	Public Property BookProductCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_BookProductCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_BookProductCode") Then
					Throw New Fennoren.ExpressionFoundException("BookProductCode")
				End If
				m_BookProductCode = Value
				Me.DirtyFields("BookProductCode") = "BookProductCode"
				Me.AssignmentParams("@param_BookProductCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String. On a reused object a NULL column keeps the earlier row's text.
	''' </summary>
	Public Property OldCode() As String
		Get
			If Me.IsAffected = False Then
				Return m_OldCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_OldCode") Then
					Throw New Fennoren.ExpressionFoundException("OldCode")
				End If
				m_OldCode = Value
				Me.DirtyFields("OldCode") = "OldCode"
				Me.AssignmentParams("@param_OldCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' A NULL column on a fresh object reads back as False, the same as a stored false.
	''' </summary>
	Public Property ProtectedProducts() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_ProtectedProducts
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProtectedProducts") Then
					Throw New Fennoren.ExpressionFoundException("ProtectedProducts")
				End If
				m_ProtectedProducts = Value
				Me.DirtyFields("ProtectedProducts") = "ProtectedProducts"
				Me.AssignmentParams("@param_ProtectedProducts") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String, held separately from ProductName; setting one never changes the other.
	''' </summary>
	Public Property ProductFullName() As String
		Get
			If Me.IsAffected = False Then
				Return m_ProductFullName
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductFullName") Then
					Throw New Fennoren.ExpressionFoundException("ProductFullName")
				End If
				m_ProductFullName = Value
				Me.DirtyFields("ProductFullName") = "ProductFullName"
				Me.AssignmentParams("@param_ProductFullName") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer code; a fractional column value is rounded to even on load.
	''' </summary>
	Public Property UnitOfMeasure() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_UnitOfMeasure
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_UnitOfMeasure") Then
					Throw New Fennoren.ExpressionFoundException("UnitOfMeasure")
				End If
				m_UnitOfMeasure = Value
				Me.DirtyFields("UnitOfMeasure") = "UnitOfMeasure"
				Me.AssignmentParams("@param_UnitOfMeasure") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Descriptive text for the unit. It is not derived from the Integer UnitOfMeasure, and setting
	''' one leaves the other as it was.
	''' </summary>
	Public Property UnitDescription() As String
		Get
			If Me.IsAffected = False Then
				Return m_UnitDescription
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_UnitDescription") Then
					Throw New Fennoren.ExpressionFoundException("UnitDescription")
				End If
				m_UnitDescription = Value
				Me.DirtyFields("UnitDescription") = "UnitDescription"
				Me.AssignmentParams("@param_UnitDescription") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; independent of UnitDescription.
	''' </summary>
	Public Property BulkDescription() As String
		Get
			If Me.IsAffected = False Then
				Return m_BulkDescription
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_BulkDescription") Then
					Throw New Fennoren.ExpressionFoundException("BulkDescription")
				End If
				m_BulkDescription = Value
				Me.DirtyFields("BulkDescription") = "BulkDescription"
				Me.AssignmentParams("@param_BulkDescription") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; this class does not check it against any barcode format.
	''' </summary>
	Public Property BarCodeDescription() As String
		Get
			If Me.IsAffected = False Then
				Return m_BarCodeDescription
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_BarCodeDescription") Then
					Throw New Fennoren.ExpressionFoundException("BarCodeDescription")
				End If
				m_BarCodeDescription = Value
				Me.DirtyFields("BarCodeDescription") = "BarCodeDescription"
				Me.AssignmentParams("@param_BarCodeDescription") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; separate from LpPackageInformation and PackageId.
	''' </summary>
	Public Property PackageInformation() As String
		Get
			If Me.IsAffected = False Then
				Return m_PackageInformation
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_PackageInformation") Then
					Throw New Fennoren.ExpressionFoundException("PackageInformation")
				End If
				m_PackageInformation = Value
				Me.DirtyFields("PackageInformation") = "PackageInformation"
				Me.AssignmentParams("@param_PackageInformation") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; reads back as 0 when the column was NULL on a fresh object.
	''' </summary>
	Public Property PackageId() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_PackageId
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_PackageId") Then
					Throw New Fennoren.ExpressionFoundException("PackageId")
				End If
				m_PackageId = Value
				Me.DirtyFields("PackageId") = "PackageId"
				Me.AssignmentParams("@param_PackageId") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; no unit conversion is applied here.
	''' </summary>
	Public Property Weight() As Double
		Get
			If Me.IsAffected = False Then
				Return m_Weight
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_Weight") Then
					Throw New Fennoren.ExpressionFoundException("Weight")
				End If
				' The setter has no sign or range check. A negative weight is stored in the field
				' and queued in AssignmentParams like any other value.
				m_Weight = Value
				Me.DirtyFields("Weight") = "Weight"
				Me.AssignmentParams("@param_Weight") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Only the flag is stored. Quantity fields in this class are Double whatever it says.
	''' </summary>
	Public Property AllowFractions() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_AllowFractions
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AllowFractions") Then
					Throw New Fennoren.ExpressionFoundException("AllowFractions")
				End If
				m_AllowFractions = Value
				Me.DirtyFields("AllowFractions") = "AllowFractions"
				Me.AssignmentParams("@param_AllowFractions") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Set independently of MaximumStockLevel; nothing here keeps it at or below the maximum.
	''' </summary>
	Public Property MinimumStockLevel() As Double
		Get
			If Me.IsAffected = False Then
				Return m_MinimumStockLevel
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_MinimumStockLevel") Then
					Throw New Fennoren.ExpressionFoundException("MinimumStockLevel")
				End If
				m_MinimumStockLevel = Value
				Me.DirtyFields("MinimumStockLevel") = "MinimumStockLevel"
				Me.AssignmentParams("@param_MinimumStockLevel") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of MinimumStockLevel and ComputedMaxStock.
	''' </summary>
	Public Property MaximumStockLevel() As Double
		Get
			If Me.IsAffected = False Then
				Return m_MaximumStockLevel
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_MaximumStockLevel") Then
					Throw New Fennoren.ExpressionFoundException("MaximumStockLevel")
				End If
				m_MaximumStockLevel = Value
				Me.DirtyFields("MaximumStockLevel") = "MaximumStockLevel"
				Me.AssignmentParams("@param_MaximumStockLevel") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; stored as given, with no range check.
	''' </summary>
	Public Property ReorderLevel() As Double
		Get
			If Me.IsAffected = False Then
				Return m_ReorderLevel
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ReorderLevel") Then
					Throw New Fennoren.ExpressionFoundException("ReorderLevel")
				End If
				m_ReorderLevel = Value
				Me.DirtyFields("ReorderLevel") = "ReorderLevel"
				Me.AssignmentParams("@param_ReorderLevel") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given. Setting it does not change AutoMinMaxRatio, ComputedMinStock or
	''' ComputedMaxStock.
	''' </summary>
	Public Property MinMaxRatio() As Double
		Get
			If Me.IsAffected = False Then
				Return m_MinMaxRatio
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_MinMaxRatio") Then
					Throw New Fennoren.ExpressionFoundException("MinMaxRatio")
				End If
				m_MinMaxRatio = Value
				Me.DirtyFields("MinMaxRatio") = "MinMaxRatio"
				Me.AssignmentParams("@param_MinMaxRatio") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Separate from MinMaxRatio; neither setter touches the other.
	''' </summary>
	Public Property AutoMinMaxRatio() As Double
		Get
			If Me.IsAffected = False Then
				Return m_AutoMinMaxRatio
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AutoMinMaxRatio") Then
					Throw New Fennoren.ExpressionFoundException("AutoMinMaxRatio")
				End If
				m_AutoMinMaxRatio = Value
				Me.DirtyFields("AutoMinMaxRatio") = "AutoMinMaxRatio"
				Me.AssignmentParams("@param_AutoMinMaxRatio") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer, distinct from ScheduleTypeCode.
	''' </summary>
	Public Property ScheduleCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ScheduleCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ScheduleCode") Then
					Throw New Fennoren.ExpressionFoundException("ScheduleCode")
				End If
				m_ScheduleCode = Value
				Me.DirtyFields("ScheduleCode") = "ScheduleCode"
				Me.AssignmentParams("@param_ScheduleCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double ratio; stored as given.
	''' </summary>
	Public Property RopRatio() As Double
		Get
			If Me.IsAffected = False Then
				Return m_RopRatio
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_RopRatio") Then
					Throw New Fennoren.ExpressionFoundException("RopRatio")
				End If
				m_RopRatio = Value
				Me.DirtyFields("RopRatio") = "RopRatio"
				Me.AssignmentParams("@param_RopRatio") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; nothing in this class derives it from or applies it to SalePrice.
	''' </summary>
	Public Property MRP() As Double
		Get
			If Me.IsAffected = False Then
				Return m_MRP
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_MRP") Then
					Throw New Fennoren.ExpressionFoundException("MRP")
				End If
				m_MRP = Value
				Me.DirtyFields("MRP") = "MRP"
				Me.AssignmentParams("@param_MRP") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; a decimal column loses exactness on conversion.
	''' </summary>
	Public Property PurchasePrice() As Double
		Get
			If Me.IsAffected = False Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_PurchasePrice") Then
					Throw New Fennoren.ExpressionFoundException("PurchasePrice")
				End If
				m_PurchasePrice = Value
				Me.DirtyFields("PurchasePrice") = "PurchasePrice"
				Me.AssignmentParams("@param_PurchasePrice") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double, so fractional purchase units are representable.
	''' </summary>
	Public Property PurchaseUnit() As Double
		Get
			If Me.IsAffected = False Then
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
					Throw New Fennoren.ExpressionFoundException("PurchaseUnit")
				End If
				m_PurchaseUnit = Value
				Me.DirtyFields("PurchaseUnit") = "PurchaseUnit"
				Me.AssignmentParams("@param_PurchaseUnit") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; separate from SalesTaxCode and TaxId.
	''' </summary>
	Public Property PurchaseTaxCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
					Throw New Fennoren.ExpressionFoundException("PurchaseTaxCode")
				End If
				m_PurchaseTaxCode = Value
				Me.DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
				Me.AssignmentParams("@param_PurchaseTaxCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag only; this class applies no behaviour to it.
	''' </summary>
	Public Property AllowDirectInward() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_AllowDirectInward
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AllowDirectInward") Then
					Throw New Fennoren.ExpressionFoundException("AllowDirectInward")
				End If
				m_AllowDirectInward = Value
				Me.DirtyFields("AllowDirectInward") = "AllowDirectInward"
				Me.AssignmentParams("@param_AllowDirectInward") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' No derivation from MRP, Markup, MarkDown or SaleprcieAndMrpCalcPercent happens here;
	''' each is stored as given.
	''' </summary>
	Public Property SalePrice() As Double
		Get
			If Me.IsAffected = False Then
				Return m_SalePrice
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SalePrice") Then
					Throw New Fennoren.ExpressionFoundException("SalePrice")
				End If
				' Double.NaN and the infinities are valid Double values, so they are stored and
				' queued here. Because NaN is unequal to itself, an equality test cannot detect it
				' afterwards; Double.IsNaN can.
				m_SalePrice = Value
				Me.DirtyFields("SalePrice") = "SalePrice"
				Me.AssignmentParams("@param_SalePrice") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; independent of PurchaseUnit.
	''' </summary>
	Public Property SaleUnit() As Double
		Get
			If Me.IsAffected = False Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SaleUnit") Then
					Throw New Fennoren.ExpressionFoundException("SaleUnit")
				End If
				m_SaleUnit = Value
				Me.DirtyFields("SaleUnit") = "SaleUnit"
				Me.AssignmentParams("@param_SaleUnit") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; separate from PurchaseTaxCode.
	''' </summary>
	Public Property SalesTaxCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_SalesTaxCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
					Throw New Fennoren.ExpressionFoundException("SalesTaxCode")
				End If
				m_SalesTaxCode = Value
				Me.DirtyFields("SalesTaxCode") = "SalesTaxCode"
				Me.AssignmentParams("@param_SalesTaxCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Stored value only; it does not feed TotalStock.
	''' </summary>
	Public Property StockReceived() As Double
		Get
			If Me.IsAffected = False Then
				Return m_StockReceived
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_StockReceived") Then
					Throw New Fennoren.ExpressionFoundException("StockReceived")
				End If
				m_StockReceived = Value
				Me.DirtyFields("StockReceived") = "StockReceived"
				Me.AssignmentParams("@param_StockReceived") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Not recomputed from StockReceived or any other field; it holds what was loaded or set.
	''' </summary>
	Public Property TotalStock() As Double
		Get
			If Me.IsAffected = False Then
				Return m_TotalStock
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_TotalStock") Then
					Throw New Fennoren.ExpressionFoundException("TotalStock")
				End If
				m_TotalStock = Value
				Me.DirtyFields("TotalStock") = "TotalStock"
				Me.AssignmentParams("@param_TotalStock") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Short, so the setter takes only -32,768 to 32,767.
	''' </summary>
	Public Property StockType() As Short
		Get
			If Me.IsAffected = False Then
				Return m_StockType
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Short)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_StockType") Then
					Throw New Fennoren.ExpressionFoundException("StockType")
				End If
				' The argument is already a Short. A caller holding an Integer must narrow it
				' first, and under Visual Basic conversion 40000 throws OverflowException before
				' this setter is entered.
				m_StockType = Value
				Me.DirtyFields("StockType") = "StockType"
				Me.AssignmentParams("@param_StockType") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Date.MinValue until loaded or set; a NULL column keeps it.
	''' </summary>
	Public Property StockCheckDate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_StockCheckDate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_StockCheckDate") Then
					Throw New Fennoren.ExpressionFoundException("StockCheckDate")
				End If
				m_StockCheckDate = Value
				Me.DirtyFields("StockCheckDate") = "StockCheckDate"
				Me.AssignmentParams("@param_StockCheckDate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Date; independent of StockCheckDate.
	''' </summary>
	Public Property StockAdjustmentDate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_StockAdjustmentDate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_StockAdjustmentDate") Then
					Throw New Fennoren.ExpressionFoundException("StockAdjustmentDate")
				End If
				m_StockAdjustmentDate = Value
				Me.DirtyFields("StockAdjustmentDate") = "StockAdjustmentDate"
				Me.AssignmentParams("@param_StockAdjustmentDate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String text, distinct from ProductRemark, which is Integer.
	''' </summary>
	Public Property Remarks() As String
		Get
			If Me.IsAffected = False Then
				Return m_Remarks
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New Fennoren.ExpressionFoundException("Remarks")
				End If
				m_Remarks = Value
				Me.DirtyFields("Remarks") = "Remarks"
				Me.AssignmentParams("@param_Remarks") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; 0 on a fresh object. It must be set through this property, not the field, so that
	''' the change reaches DirtyFields and AssignmentParams.
	''' </summary>
	Public Property CostCentre() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_CostCentre
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CostCentre") Then
					Throw New Fennoren.ExpressionFoundException("CostCentre")
				End If
				m_CostCentre = Value
				Me.DirtyFields("CostCentre") = "CostCentre"
				Me.AssignmentParams("@param_CostCentre") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; stored as given.
	''' </summary>
	Public Property ProductType() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ProductType
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductType") Then
					Throw New Fennoren.ExpressionFoundException("ProductType")
				End If
				m_ProductType = Value
				Me.DirtyFields("ProductType") = "ProductType"
				Me.AssignmentParams("@param_ProductType") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given; TotalTax is not summed from it.
	''' </summary>
	Public Property TaxAmount() As Double
		Get
			If Me.IsAffected = False Then
				Return m_TaxAmount
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_TaxAmount") Then
					Throw New Fennoren.ExpressionFoundException("TaxAmount")
				End If
				m_TaxAmount = Value
				Me.DirtyFields("TaxAmount") = "TaxAmount"
				Me.AssignmentParams("@param_TaxAmount") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer, separate from both tax codes.
	''' </summary>
	Public Property TaxId() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_TaxId
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_TaxId") Then
					Throw New Fennoren.ExpressionFoundException("TaxId")
				End If
				m_TaxId = Value
				Me.DirtyFields("TaxId") = "TaxId"
				Me.AssignmentParams("@param_TaxId") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; does not alter any tax amount here.
	''' </summary>
	Public Property ResaleTaxApplicable() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_ResaleTaxApplicable
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ResaleTaxApplicable") Then
					Throw New Fennoren.ExpressionFoundException("ResaleTaxApplicable")
				End If
				m_ResaleTaxApplicable = Value
				Me.DirtyFields("ResaleTaxApplicable") = "ResaleTaxApplicable"
				Me.AssignmentParams("@param_ResaleTaxApplicable") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String, unlike the numeric tax fields.
	''' </summary>
	Public Property CstOtherTax() As String
		Get
			If Me.IsAffected = False Then
				Return m_CstOtherTax
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CstOtherTax") Then
					Throw New Fennoren.ExpressionFoundException("CstOtherTax")
				End If
				m_CstOtherTax = Value
				Me.DirtyFields("CstOtherTax") = "CstOtherTax"
				Me.AssignmentParams("@param_CstOtherTax") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Not derived from TaxAmount or the tax codes in this class.
	''' </summary>
	Public Property TotalTax() As Double
		Get
			If Me.IsAffected = False Then
				Return m_TotalTax
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_TotalTax") Then
					Throw New Fennoren.ExpressionFoundException("TotalTax")
				End If
				m_TotalTax = Value
				Me.DirtyFields("TotalTax") = "TotalTax"
				Me.AssignmentParams("@param_TotalTax") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; independent of PurchasePrice.
	''' </summary>
	Public Property ItemCost() As Double
		Get
			If Me.IsAffected = False Then
				Return m_ItemCost
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ItemCost") Then
					Throw New Fennoren.ExpressionFoundException("ItemCost")
				End If
				m_ItemCost = Value
				Me.DirtyFields("ItemCost") = "ItemCost"
				Me.AssignmentParams("@param_ItemCost") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Date; a time part is kept exactly as loaded or set.
	''' </summary>
	Public Property ExpiryDate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_ExpiryDate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ExpiryDate") Then
					Throw New Fennoren.ExpressionFoundException("ExpiryDate")
				End If
				m_ExpiryDate = Value
				Me.DirtyFields("ExpiryDate") = "ExpiryDate"
				Me.AssignmentParams("@param_ExpiryDate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; not validated against BatchAndExpiryCompulsory.
	''' </summary>
	Public Property BatchDescription() As String
		Get
			If Me.IsAffected = False Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_BatchDescription") Then
					Throw New Fennoren.ExpressionFoundException("BatchDescription")
				End If
				m_BatchDescription = Value
				Me.DirtyFields("BatchDescription") = "BatchDescription"
				Me.AssignmentParams("@param_BatchDescription") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; FreeQuantity and FreeSchemeBasedon are separate fields.
	''' </summary>
	Public Property FreeScheme() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_FreeScheme
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_FreeScheme") Then
					Throw New Fennoren.ExpressionFoundException("FreeScheme")
				End If
				m_FreeScheme = Value
				Me.DirtyFields("FreeScheme") = "FreeScheme"
				Me.AssignmentParams("@param_FreeScheme") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; independent of ProductDiscountEligibility.
	''' </summary>
	Public Property CashDiscountEligibility() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_CashDiscountEligibility
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CashDiscountEligibility") Then
					Throw New Fennoren.ExpressionFoundException("CashDiscountEligibility")
				End If
				m_CashDiscountEligibility = Value
				Me.DirtyFields("CashDiscountEligibility") = "CashDiscountEligibility"
				Me.AssignmentParams("@param_CashDiscountEligibility") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; stored as given.
	''' </summary>
	Public Property DiscountPerAllowInBill() As Double
		Get
			If Me.IsAffected = False Then
				Return m_DiscountPerAllowInBill
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_DiscountPerAllowInBill") Then
					Throw New Fennoren.ExpressionFoundException("DiscountPerAllowInBill")
				End If
				m_DiscountPerAllowInBill = Value
				Me.DirtyFields("DiscountPerAllowInBill") = "DiscountPerAllowInBill"
				Me.AssignmentParams("@param_DiscountPerAllowInBill") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; separate from DiscountValue and DefaultDiscountPercentage.
	''' </summary>
	Public Property Discount() As Double
		Get
			If Me.IsAffected = False Then
				Return m_Discount
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_Discount") Then
					Throw New Fennoren.ExpressionFoundException("Discount")
				End If
				m_Discount = Value
				Me.DirtyFields("Discount") = "Discount"
				Me.AssignmentParams("@param_Discount") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Not computed from price, tax or discount here.
	''' </summary>
	Public Property TotalAmount() As Double
		Get
			If Me.IsAffected = False Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_TotalAmount") Then
					Throw New Fennoren.ExpressionFoundException("TotalAmount")
				End If
				m_TotalAmount = Value
				Me.DirtyFields("TotalAmount") = "TotalAmount"
				Me.AssignmentParams("@param_TotalAmount") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; independent of Margin and ExpectedMargin.
	''' </summary>
	Public Property StandardMargin() As Double
		Get
			If Me.IsAffected = False Then
				Return m_StandardMargin
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_StandardMargin") Then
					Throw New Fennoren.ExpressionFoundException("StandardMargin")
				End If
				m_StandardMargin = Value
				Me.DirtyFields("StandardMargin") = "StandardMargin"
				Me.AssignmentParams("@param_StandardMargin") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; MarginId is held separately.
	''' </summary>
	Public Property Margin() As Double
		Get
			If Me.IsAffected = False Then
				Return m_Margin
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_Margin") Then
					Throw New Fennoren.ExpressionFoundException("Margin")
				End If
				m_Margin = Value
				Me.DirtyFields("Margin") = "Margin"
				Me.AssignmentParams("@param_Margin") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; setting it does not change Margin.
	''' </summary>
	Public Property MarginId() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_MarginId
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_MarginId") Then
					Throw New Fennoren.ExpressionFoundException("MarginId")
				End If
				m_MarginId = Value
				Me.DirtyFields("MarginId") = "MarginId"
				Me.AssignmentParams("@param_MarginId") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; stored as given.
	''' </summary>
	Public Property ExpectedMargin() As Double
		Get
			If Me.IsAffected = False Then
				Return m_ExpectedMargin
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ExpectedMargin") Then
					Throw New Fennoren.ExpressionFoundException("ExpectedMargin")
				End If
				m_ExpectedMargin = Value
				Me.DirtyFields("ExpectedMargin") = "ExpectedMargin"
				Me.AssignmentParams("@param_ExpectedMargin") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; independent of SurchargeAfterTax.
	''' </summary>
	Public Property SurchargeBeforeTax() As Double
		Get
			If Me.IsAffected = False Then
				Return m_SurchargeBeforeTax
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
					Throw New Fennoren.ExpressionFoundException("SurchargeBeforeTax")
				End If
				m_SurchargeBeforeTax = Value
				Me.DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
				Me.AssignmentParams("@param_SurchargeBeforeTax") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; no ordering with tax is applied in this class.
	''' </summary>
	Public Property SurchargeAfterTax() As Double
		Get
			If Me.IsAffected = False Then
				Return m_SurchargeAfterTax
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
					Throw New Fennoren.ExpressionFoundException("SurchargeAfterTax")
				End If
				m_SurchargeAfterTax = Value
				Me.DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
				Me.AssignmentParams("@param_SurchargeAfterTax") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer order number stored next to TempOrderDate. Both are loaded and set independently, so
	''' one can be updated while the other keeps an earlier value.
	''' </summary>
	Public Property TempOrderNo() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_TempOrderNo
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_TempOrderNo") Then
					Throw New Fennoren.ExpressionFoundException("TempOrderNo")
				End If
				m_TempOrderNo = Value
				Me.DirtyFields("TempOrderNo") = "TempOrderNo"
				Me.AssignmentParams("@param_TempOrderNo") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Date.MinValue until loaded or set.
	''' </summary>
	Public Property TempOrderDate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_TempOrderDate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_TempOrderDate") Then
					Throw New Fennoren.ExpressionFoundException("TempOrderDate")
				End If
				' Any Date, Date.MinValue included, is stored and queued. The setter does not
				' treat the default value as empty and does not skip it.
				m_TempOrderDate = Value
				Me.DirtyFields("TempOrderDate") = "TempOrderDate"
				Me.AssignmentParams("@param_TempOrderDate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double, so fractional order units are representable.
	''' </summary>
	Public Property OrderUnit() As Double
		Get
			If Me.IsAffected = False Then
				Return m_OrderUnit
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_OrderUnit") Then
					Throw New Fennoren.ExpressionFoundException("OrderUnit")
				End If
				m_OrderUnit = Value
				Me.DirtyFields("OrderUnit") = "OrderUnit"
				Me.AssignmentParams("@param_OrderUnit") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of CalculateOrderQty.
	''' </summary>
	Public Property OrderQuantity() As Double
		Get
			If Me.IsAffected = False Then
				Return m_OrderQuantity
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_OrderQuantity") Then
					Throw New Fennoren.ExpressionFoundException("OrderQuantity")
				End If
				m_OrderQuantity = Value
				Me.DirtyFields("OrderQuantity") = "OrderQuantity"
				Me.AssignmentParams("@param_OrderQuantity") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag only; it does not change any order quantity here.
	''' </summary>
	Public Property MarkForOrder() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_MarkForOrder
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_MarkForOrder") Then
					Throw New Fennoren.ExpressionFoundException("MarkForOrder")
				End If
				m_MarkForOrder = Value
				Me.DirtyFields("MarkForOrder") = "MarkForOrder"
				Me.AssignmentParams("@param_MarkForOrder") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; separate from AllId.
	''' </summary>
	Public Property OrderAllId() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_OrderAllId
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_OrderAllId") Then
					Throw New Fennoren.ExpressionFoundException("OrderAllId")
				End If
				m_OrderAllId = Value
				Me.DirtyFields("OrderAllId") = "OrderAllId"
				Me.AssignmentParams("@param_OrderAllId") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' A stored value; reading it performs no calculation.
	''' </summary>
	Public Property CalculateOrderQty() As Double
		Get
			If Me.IsAffected = False Then
				Return m_CalculateOrderQty
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CalculateOrderQty") Then
					Throw New Fennoren.ExpressionFoundException("CalculateOrderQty")
				End If
				m_CalculateOrderQty = Value
				Me.DirtyFields("CalculateOrderQty") = "CalculateOrderQty"
				Me.AssignmentParams("@param_CalculateOrderQty") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Free text. No list of valid locations is checked here, and Nothing is accepted and queued.
	''' </summary>
	Public Property SubLocation() As String
		Get
			If Me.IsAffected = False Then
				Return m_SubLocation
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SubLocation") Then
					Throw New Fennoren.ExpressionFoundException("SubLocation")
				End If
				m_SubLocation = Value
				Me.DirtyFields("SubLocation") = "SubLocation"
				Me.AssignmentParams("@param_SubLocation") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' A String, unlike FlexCategoryCode, which is Integer.
	''' </summary>
	Public Property CategoryCode() As String
		Get
			If Me.IsAffected = False Then
				Return m_CategoryCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CategoryCode") Then
					Throw New Fennoren.ExpressionFoundException("CategoryCode")
				End If
				m_CategoryCode = Value
				Me.DirtyFields("CategoryCode") = "CategoryCode"
				Me.AssignmentParams("@param_CategoryCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; independent of CategoryCode.
	''' </summary>
	Public Property SubCategory() As String
		Get
			If Me.IsAffected = False Then
				Return m_SubCategory
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SubCategory") Then
					Throw New Fennoren.ExpressionFoundException("SubCategory")
				End If
				m_SubCategory = Value
				Me.DirtyFields("SubCategory") = "SubCategory"
				Me.AssignmentParams("@param_SubCategory") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; reads back as 0 on a fresh object when NULL.
	''' </summary>
	Public Property FlexCategoryCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_FlexCategoryCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_FlexCategoryCode") Then
					Throw New Fennoren.ExpressionFoundException("FlexCategoryCode")
				End If
				m_FlexCategoryCode = Value
				Me.DirtyFields("FlexCategoryCode") = "FlexCategoryCode"
				Me.AssignmentParams("@param_FlexCategoryCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; separate from ABCSaleValue.
	''' </summary>
	Public Property ABCSaleQty() As Double
		Get
			If Me.IsAffected = False Then
				Return m_ABCSaleQty
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ABCSaleQty") Then
					Throw New Fennoren.ExpressionFoundException("ABCSaleQty")
				End If
				m_ABCSaleQty = Value
				Me.DirtyFields("ABCSaleQty") = "ABCSaleQty"
				Me.AssignmentParams("@param_ABCSaleQty") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; stored as given.
	''' </summary>
	Public Property ABCSaleValue() As Double
		Get
			If Me.IsAffected = False Then
				Return m_ABCSaleValue
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ABCSaleValue") Then
					Throw New Fennoren.ExpressionFoundException("ABCSaleValue")
				End If
				m_ABCSaleValue = Value
				Me.DirtyFields("ABCSaleValue") = "ABCSaleValue"
				Me.AssignmentParams("@param_ABCSaleValue") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer, so a fractional factor in the column is rounded on load; 2.5 becomes 2.
	''' </summary>
	Public Property ConvertionFactor() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ConvertionFactor
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ConvertionFactor") Then
					Throw New Fennoren.ExpressionFoundException("ConvertionFactor")
				End If
				m_ConvertionFactor = Value
				Me.DirtyFields("ConvertionFactor") = "ConvertionFactor"
				Me.AssignmentParams("@param_ConvertionFactor") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; independent of ConvertionFactor.
	''' </summary>
	Public Property ConvertionUnitDesc() As String
		Get
			If Me.IsAffected = False Then
				Return m_ConvertionUnitDesc
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ConvertionUnitDesc") Then
					Throw New Fennoren.ExpressionFoundException("ConvertionUnitDesc")
				End If
				m_ConvertionUnitDesc = Value
				Me.DirtyFields("ConvertionUnitDesc") = "ConvertionUnitDesc"
				Me.AssignmentParams("@param_ConvertionUnitDesc") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	Public Property TransactionId() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_TransactionId
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_TransactionId") Then
					Throw New Fennoren.ExpressionFoundException("TransactionId")
				End If
				m_TransactionId = Value
				Me.DirtyFields("TransactionId") = "TransactionId"
				Me.AssignmentParams("@param_TransactionId") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; stored as given.
	''' </summary>
	Public Property SoldProductId() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_SoldProductId
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SoldProductId") Then
					Throw New Fennoren.ExpressionFoundException("SoldProductId")
				End If
				m_SoldProductId = Value
				Me.DirtyFields("SoldProductId") = "SoldProductId"
				Me.AssignmentParams("@param_SoldProductId") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; separate from BatchStockForWantedBook.
	''' </summary>
	Public Property WantedBookId() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_WantedBookId
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_WantedBookId") Then
					Throw New Fennoren.ExpressionFoundException("WantedBookId")
				End If
				m_WantedBookId = Value
				Me.DirtyFields("WantedBookId") = "WantedBookId"
				Me.AssignmentParams("@param_WantedBookId") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; separate from OrderAllId.
	''' </summary>
	Public Property AllId() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_AllId
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AllId") Then
					Throw New Fennoren.ExpressionFoundException("AllId")
				End If
				m_AllId = Value
				Me.DirtyFields("AllId") = "AllId"
				Me.AssignmentParams("@param_AllId") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag only. The ExpiryDate and BatchDescription setters do not consult it.
	''' </summary>
	Public Property BatchAndExpiryCompulsory() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_BatchAndExpiryCompulsory
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_BatchAndExpiryCompulsory") Then
					Throw New Fennoren.ExpressionFoundException("BatchAndExpiryCompulsory")
				End If
				m_BatchAndExpiryCompulsory = Value
				Me.DirtyFields("BatchAndExpiryCompulsory") = "BatchAndExpiryCompulsory"
				Me.AssignmentParams("@param_BatchAndExpiryCompulsory") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property BatchStockForWantedBook() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_BatchStockForWantedBook
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_BatchStockForWantedBook") Then
					Throw New Fennoren.ExpressionFoundException("BatchStockForWantedBook")
				End If
				m_BatchStockForWantedBook = Value
				Me.DirtyFields("BatchStockForWantedBook") = "BatchStockForWantedBook"
				Me.AssignmentParams("@param_BatchStockForWantedBook") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property UnitBasedBilling() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_UnitBasedBilling
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_UnitBasedBilling") Then
					Throw New Fennoren.ExpressionFoundException("UnitBasedBilling")
				End If
				m_UnitBasedBilling = Value
				Me.DirtyFields("UnitBasedBilling") = "UnitBasedBilling"
				Me.AssignmentParams("@param_UnitBasedBilling") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag only; this class performs no stock check either way.
	''' </summary>
	Public Property DoNotCheckStock() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_DoNotCheckStock
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_DoNotCheckStock") Then
					Throw New Fennoren.ExpressionFoundException("DoNotCheckStock")
				End If
				m_DoNotCheckStock = Value
				Me.DirtyFields("DoNotCheckStock") = "DoNotCheckStock"
				Me.AssignmentParams("@param_DoNotCheckStock") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Boolean flag. When loaded from a numeric column, any nonzero number becomes True, and
	''' writing it back through the setter queues the Boolean, not the original number.
	''' </summary>
	Public Property AcceptRate() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_AcceptRate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AcceptRate") Then
					Throw New Fennoren.ExpressionFoundException("AcceptRate")
				End If
				m_AcceptRate = Value
				Me.DirtyFields("AcceptRate") = "AcceptRate"
				Me.AssignmentParams("@param_AcceptRate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' A Boolean, not a numeric level.
	''' </summary>
	Public Property PriceLevel() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_PriceLevel
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_PriceLevel") Then
					Throw New Fennoren.ExpressionFoundException("PriceLevel")
				End If
				m_PriceLevel = Value
				Me.DirtyFields("PriceLevel") = "PriceLevel"
				Me.AssignmentParams("@param_PriceLevel") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; stored as given.
	''' </summary>
	Public Property LastQuotePrice() As Double
		Get
			If Me.IsAffected = False Then
				Return m_LastQuotePrice
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_LastQuotePrice") Then
					Throw New Fennoren.ExpressionFoundException("LastQuotePrice")
				End If
				m_LastQuotePrice = Value
				Me.DirtyFields("LastQuotePrice") = "LastQuotePrice"
				Me.AssignmentParams("@param_LastQuotePrice") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; not computed from other prices here.
	''' </summary>
	Public Property PriceChange() As Double
		Get
			If Me.IsAffected = False Then
				Return m_PriceChange
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_PriceChange") Then
					Throw New Fennoren.ExpressionFoundException("PriceChange")
				End If
				m_PriceChange = Value
				Me.DirtyFields("PriceChange") = "PriceChange"
				Me.AssignmentParams("@param_PriceChange") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String code; compared as text.
	''' </summary>
	Public Property CommodityCode() As String
		Get
			If Me.IsAffected = False Then
				Return m_CommodityCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CommodityCode") Then
					Throw New Fennoren.ExpressionFoundException("CommodityCode")
				End If
				m_CommodityCode = Value
				Me.DirtyFields("CommodityCode") = "CommodityCode"
				Me.AssignmentParams("@param_CommodityCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; independent of SalePrice.
	''' </summary>
	Public Property InstitutePrice() As Double
		Get
			If Me.IsAffected = False Then
				Return m_InstitutePrice
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_InstitutePrice") Then
					Throw New Fennoren.ExpressionFoundException("InstitutePrice")
				End If
				m_InstitutePrice = Value
				Me.DirtyFields("InstitutePrice") = "InstitutePrice"
				Me.AssignmentParams("@param_InstitutePrice") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property CtrlOrDCtrlProduct() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_CtrlOrDCtrlProduct
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CtrlOrDCtrlProduct") Then
					Throw New Fennoren.ExpressionFoundException("CtrlOrDCtrlProduct")
				End If
				m_CtrlOrDCtrlProduct = Value
				Me.DirtyFields("CtrlOrDCtrlProduct") = "CtrlOrDCtrlProduct"
				Me.AssignmentParams("@param_CtrlOrDCtrlProduct") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Date; independent of IsImported, so each must be set on its own.
	''' </summary>
	Public Property ImportedDate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_ImportedDate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ImportedDate") Then
					Throw New Fennoren.ExpressionFoundException("ImportedDate")
				End If
				m_ImportedDate = Value
				Me.DirtyFields("ImportedDate") = "ImportedDate"
				Me.AssignmentParams("@param_ImportedDate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; setting it does not fill ImportedDate.
	''' </summary>
	Public Property IsImported() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_IsImported
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_IsImported") Then
					Throw New Fennoren.ExpressionFoundException("IsImported")
				End If
				m_IsImported = Value
				Me.DirtyFields("IsImported") = "IsImported"
				Me.AssignmentParams("@param_IsImported") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Stored string only; this class opens no file.
	''' </summary>
	Public Property FileName() As String
		Get
			If Me.IsAffected = False Then
				Return m_FileName
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_FileName") Then
					Throw New Fennoren.ExpressionFoundException("FileName")
				End If
				m_FileName = Value
				Me.DirtyFields("FileName") = "FileName"
				Me.AssignmentParams("@param_FileName") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' GetProperties matches names case-sensitively. A key "LpName" finds no property and raises
	''' PropertyNotFoundException; the key must be "LPName" or "LP Name".
	''' </summary>
	Public Property LPName() As String
		Get
			If Me.IsAffected = False Then
				Return m_LPName
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_LPName") Then
					Throw New Fennoren.ExpressionFoundException("LPName")
				End If
				m_LPName = Value
				Me.DirtyFields("LPName") = "LPName"
				Me.AssignmentParams("@param_LPName") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; reads back as 0 when NULL on a fresh object.
	''' </summary>
	Public Property GodownNumber() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_GodownNumber
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_GodownNumber") Then
					Throw New Fennoren.ExpressionFoundException("GodownNumber")
				End If
				m_GodownNumber = Value
				Me.DirtyFields("GodownNumber") = "GodownNumber"
				Me.AssignmentParams("@param_GodownNumber") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' This class never fills it; the value is whatever was loaded or set.
	''' </summary>
	Public Property CreationDate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_CreationDate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
					Throw New Fennoren.ExpressionFoundException("CreationDate")
				End If
				m_CreationDate = Value
				Me.DirtyFields("CreationDate") = "CreationDate"
				Me.AssignmentParams("@param_CreationDate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; never filled by this class itself.
	''' </summary>
	Public Property CreatedbyUser() As String
		Get
			If Me.IsAffected = False Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
					Throw New Fennoren.ExpressionFoundException("CreatedbyUser")
				End If
				m_CreatedbyUser = Value
				Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
				Me.AssignmentParams("@param_CreatedbyUser") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' The setters of other properties do not update it.
	''' </summary>
	Public Property ModifiedDate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
					Throw New Fennoren.ExpressionFoundException("ModifiedDate")
				End If
				m_ModifiedDate = Value
				Me.DirtyFields("ModifiedDate") = "ModifiedDate"
				Me.AssignmentParams("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; not filled automatically.
	''' </summary>
	Public Property ModifiedbyUser() As String
		Get
			If Me.IsAffected = False Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
					Throw New Fennoren.ExpressionFoundException("ModifiedbyUser")
				End If
				m_ModifiedbyUser = Value
				Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
				Me.AssignmentParams("@param_ModifiedbyUser") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Byte, so only 0 to 255 can be held.
	''' </summary>
	Public Property isActive() As Byte
		Get
			If Me.IsAffected = False Then
				Return m_isActive
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_isActive") Then
					Throw New Fennoren.ExpressionFoundException("isActive")
				End If
				' A caller holding an Integer must convert it to Byte first. The value 256
				' overflows in that conversion, before this setter runs.
				m_isActive = Value
				Me.DirtyFields("isActive") = "isActive"
				Me.AssignmentParams("@param_isActive") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; independent of AllowExpiryReplacement.
	''' </summary>
	Public Property AllowExpiryClaim() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_AllowExpiryClaim
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AllowExpiryClaim") Then
					Throw New Fennoren.ExpressionFoundException("AllowExpiryClaim")
				End If
				m_AllowExpiryClaim = Value
				Me.DirtyFields("AllowExpiryClaim") = "AllowExpiryClaim"
				Me.AssignmentParams("@param_AllowExpiryClaim") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer code. On load, a text column holding "12" parses to 12, while text with letters
	''' throws InvalidCastException and stops the load at this column.
	''' </summary>
	Public Property BrandCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_BrandCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_BrandCode") Then
					Throw New Fennoren.ExpressionFoundException("BrandCode")
				End If
				m_BrandCode = Value
				Me.DirtyFields("BrandCode") = "BrandCode"
				Me.AssignmentParams("@param_BrandCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Byte; limited to 0 to 255 on set and on load.
	''' </summary>
	Public Property FreeSchemeBasedon() As Byte
		Get
			If Me.IsAffected = False Then
				Return m_FreeSchemeBasedon
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_FreeSchemeBasedon") Then
					Throw New Fennoren.ExpressionFoundException("FreeSchemeBasedon")
				End If
				m_FreeSchemeBasedon = Value
				Me.DirtyFields("FreeSchemeBasedon") = "FreeSchemeBasedon"
				Me.AssignmentParams("@param_FreeSchemeBasedon") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property DoNotCheckCostInBill() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_DoNotCheckCostInBill
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_DoNotCheckCostInBill") Then
					Throw New Fennoren.ExpressionFoundException("DoNotCheckCostInBill")
				End If
				m_DoNotCheckCostInBill = Value
				Me.DirtyFields("DoNotCheckCostInBill") = "DoNotCheckCostInBill"
				Me.AssignmentParams("@param_DoNotCheckCostInBill") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; stored as given.
	''' </summary>
	Public Property ProductGroupCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ProductGroupCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductGroupCode") Then
					Throw New Fennoren.ExpressionFoundException("ProductGroupCode")
				End If
				m_ProductGroupCode = Value
				Me.DirtyFields("ProductGroupCode") = "ProductGroupCode"
				Me.AssignmentParams("@param_ProductGroupCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; stored as given.
	''' </summary>
	Public Property ProductStrengthCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ProductStrengthCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductStrengthCode") Then
					Throw New Fennoren.ExpressionFoundException("ProductStrengthCode")
				End If
				m_ProductStrengthCode = Value
				Me.DirtyFields("ProductStrengthCode") = "ProductStrengthCode"
				Me.AssignmentParams("@param_ProductStrengthCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; separate from PackageId.
	''' </summary>
	Public Property PackingCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_PackingCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_PackingCode") Then
					Throw New Fennoren.ExpressionFoundException("PackingCode")
				End If
				m_PackingCode = Value
				Me.DirtyFields("PackingCode") = "PackingCode"
				Me.AssignmentParams("@param_PackingCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given; nothing here computes it or ties it to MinimumStockLevel.
	''' </summary>
	Public Property ComputedMinStock() As Double
		Get
			If Me.IsAffected = False Then
				Return m_ComputedMinStock
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ComputedMinStock") Then
					Throw New Fennoren.ExpressionFoundException("ComputedMinStock")
				End If
				m_ComputedMinStock = Value
				Me.DirtyFields("ComputedMinStock") = "ComputedMinStock"
				Me.AssignmentParams("@param_ComputedMinStock") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as given; not tied to MaximumStockLevel.
	''' </summary>
	Public Property ComputedMaxStock() As Double
		Get
			If Me.IsAffected = False Then
				Return m_ComputedMaxStock
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ComputedMaxStock") Then
					Throw New Fennoren.ExpressionFoundException("ComputedMaxStock")
				End If
				m_ComputedMaxStock = Value
				Me.DirtyFields("ComputedMaxStock") = "ComputedMaxStock"
				Me.AssignmentParams("@param_ComputedMaxStock") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer, unlike the String field Remarks.
	''' </summary>
	Public Property ProductRemark() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ProductRemark
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductRemark") Then
					Throw New Fennoren.ExpressionFoundException("ProductRemark")
				End If
				m_ProductRemark = Value
				Me.DirtyFields("ProductRemark") = "ProductRemark"
				Me.AssignmentParams("@param_ProductRemark") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer code from its own column. It is unrelated to ProductCode, and setting one leaves the
	''' other untouched.
	''' </summary>
	Public Property ProductDrugCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ProductDrugCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductDrugCode") Then
					Throw New Fennoren.ExpressionFoundException("ProductDrugCode")
				End If
				m_ProductDrugCode = Value
				Me.DirtyFields("ProductDrugCode") = "ProductDrugCode"
				Me.AssignmentParams("@param_ProductDrugCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; nothing here ties it to the AttributeCount fields.
	''' </summary>
	Public Property IsMatrixProduct() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_IsMatrixProduct
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_IsMatrixProduct") Then
					Throw New Fennoren.ExpressionFoundException("IsMatrixProduct")
				End If
				m_IsMatrixProduct = Value
				Me.DirtyFields("IsMatrixProduct") = "IsMatrixProduct"
				Me.AssignmentParams("@param_IsMatrixProduct") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' One of five independent Integer counts; each has its own column and parameter.
	''' </summary>
	Public Property AttributeCount1() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_AttributeCount1
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeCount1") Then
					Throw New Fennoren.ExpressionFoundException("AttributeCount1")
				End If
				m_AttributeCount1 = Value
				Me.DirtyFields("AttributeCount1") = "AttributeCount1"
				Me.AssignmentParams("@param_AttributeCount1") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of the other AttributeCount fields.
	''' </summary>
	Public Property AttributeCount2() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_AttributeCount2
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeCount2") Then
					Throw New Fennoren.ExpressionFoundException("AttributeCount2")
				End If
				m_AttributeCount2 = Value
				Me.DirtyFields("AttributeCount2") = "AttributeCount2"
				Me.AssignmentParams("@param_AttributeCount2") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of the other AttributeCount fields.
	''' </summary>
	Public Property AttributeCount3() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_AttributeCount3
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeCount3") Then
					Throw New Fennoren.ExpressionFoundException("AttributeCount3")
				End If
				m_AttributeCount3 = Value
				Me.DirtyFields("AttributeCount3") = "AttributeCount3"
				Me.AssignmentParams("@param_AttributeCount3") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Independent of the other AttributeCount fields.
	''' </summary>
	Public Property AttributeCount4() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_AttributeCount4
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeCount4") Then
					Throw New Fennoren.ExpressionFoundException("AttributeCount4")
				End If
				m_AttributeCount4 = Value
				Me.DirtyFields("AttributeCount4") = "AttributeCount4"
				Me.AssignmentParams("@param_AttributeCount4") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' The last of the five counts; each is stored as given.
	''' </summary>
	Public Property AttributeCount5() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_AttributeCount5
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AttributeCount5") Then
					Throw New Fennoren.ExpressionFoundException("AttributeCount5")
				End If
				m_AttributeCount5 = Value
				Me.DirtyFields("AttributeCount5") = "AttributeCount5"
				Me.AssignmentParams("@param_AttributeCount5") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; no 0 to 100 range is enforced here.
	''' </summary>
	Public Property DefaultDiscountPercentage() As Double
		Get
			If Me.IsAffected = False Then
				Return m_DefaultDiscountPercentage
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_DefaultDiscountPercentage") Then
					Throw New Fennoren.ExpressionFoundException("DefaultDiscountPercentage")
				End If
				m_DefaultDiscountPercentage = Value
				Me.DirtyFields("DefaultDiscountPercentage") = "DefaultDiscountPercentage"
				Me.AssignmentParams("@param_DefaultDiscountPercentage") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property DonotPrintBarcode() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_DonotPrintBarcode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_DonotPrintBarcode") Then
					Throw New Fennoren.ExpressionFoundException("DonotPrintBarcode")
				End If
				m_DonotPrintBarcode = Value
				Me.DirtyFields("DonotPrintBarcode") = "DonotPrintBarcode"
				Me.AssignmentParams("@param_DonotPrintBarcode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; independent of the discount amounts.
	''' </summary>
	Public Property ProductLevelDiscount() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_ProductLevelDiscount
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductLevelDiscount") Then
					Throw New Fennoren.ExpressionFoundException("ProductLevelDiscount")
				End If
				m_ProductLevelDiscount = Value
				Me.DirtyFields("ProductLevelDiscount") = "ProductLevelDiscount"
				Me.AssignmentParams("@param_ProductLevelDiscount") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; applying it does not change SalePrice here.
	''' </summary>
	Public Property Markup() As Double
		Get
			If Me.IsAffected = False Then
				Return m_Markup
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_Markup") Then
					Throw New Fennoren.ExpressionFoundException("Markup")
				End If
				m_Markup = Value
				Me.DirtyFields("Markup") = "Markup"
				Me.AssignmentParams("@param_Markup") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; independent of Markup.
	''' </summary>
	Public Property MarkDown() As Double
		Get
			If Me.IsAffected = False Then
				Return m_MarkDown
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_MarkDown") Then
					Throw New Fennoren.ExpressionFoundException("MarkDown")
				End If
				m_MarkDown = Value
				Me.DirtyFields("MarkDown") = "MarkDown"
				Me.AssignmentParams("@param_MarkDown") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag only; this class does not rework SalePrice itself.
	''' </summary>
	Public Property ReworkSalePrice() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_ReworkSalePrice
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ReworkSalePrice") Then
					Throw New Fennoren.ExpressionFoundException("ReworkSalePrice")
				End If
				m_ReworkSalePrice = Value
				Me.DirtyFields("ReworkSalePrice") = "ReworkSalePrice"
				Me.AssignmentParams("@param_ReworkSalePrice") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property MultipleInput() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_MultipleInput
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_MultipleInput") Then
					Throw New Fennoren.ExpressionFoundException("MultipleInput")
				End If
				m_MultipleInput = Value
				Me.DirtyFields("MultipleInput") = "MultipleInput"
				Me.AssignmentParams("@param_MultipleInput") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String; separate from PackageInformation.
	''' </summary>
	Public Property LpPackageInformation() As String
		Get
			If Me.IsAffected = False Then
				Return m_LpPackageInformation
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_LpPackageInformation") Then
					Throw New Fennoren.ExpressionFoundException("LpPackageInformation")
				End If
				m_LpPackageInformation = Value
				Me.DirtyFields("LpPackageInformation") = "LpPackageInformation"
				Me.AssignmentParams("@param_LpPackageInformation") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag only. TotalStock is a Double with no sign check in this class either way.
	''' </summary>
	Public Property AllowNegativeStock() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_AllowNegativeStock
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AllowNegativeStock") Then
					Throw New Fennoren.ExpressionFoundException("AllowNegativeStock")
				End If
				m_AllowNegativeStock = Value
				Me.DirtyFields("AllowNegativeStock") = "AllowNegativeStock"
				Me.AssignmentParams("@param_AllowNegativeStock") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Date; separate from OrderTime.
	''' </summary>
	Public Property OrderDate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_OrderDate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_OrderDate") Then
					Throw New Fennoren.ExpressionFoundException("OrderDate")
				End If
				m_OrderDate = Value
				Me.DirtyFields("OrderDate") = "OrderDate"
				Me.AssignmentParams("@param_OrderDate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' A full Date, so a date part travels with the time.
	''' </summary>
	Public Property OrderTime() As Date
		Get
			If Me.IsAffected = False Then
				Return m_OrderTime
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_OrderTime") Then
					Throw New Fennoren.ExpressionFoundException("OrderTime")
				End If
				m_OrderTime = Value
				Me.DirtyFields("OrderTime") = "OrderTime"
				Me.AssignmentParams("@param_OrderTime") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; a new object holds 0 here. A caller that tests for "no rate group" by comparing
	''' with 0 also matches objects that were never loaded.
	''' </summary>
	Public Property RateGroupCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_RateGroupCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_RateGroupCode") Then
					Throw New Fennoren.ExpressionFoundException("RateGroupCode")
				End If
				m_RateGroupCode = Value
				Me.DirtyFields("RateGroupCode") = "RateGroupCode"
				Me.AssignmentParams("@param_RateGroupCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; separate from ConvertionFactor, whose spelling differs.
	''' </summary>
	Public Property ConversionCaseLot() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ConversionCaseLot
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ConversionCaseLot") Then
					Throw New Fennoren.ExpressionFoundException("ConversionCaseLot")
				End If
				m_ConversionCaseLot = Value
				Me.DirtyFields("ConversionCaseLot") = "ConversionCaseLot"
				Me.AssignmentParams("@param_ConversionCaseLot") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' A String, unlike ConversionCaseLot.
	''' </summary>
	Public Property ShippingLot() As String
		Get
			If Me.IsAffected = False Then
				Return m_ShippingLot
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ShippingLot") Then
					Throw New Fennoren.ExpressionFoundException("ShippingLot")
				End If
				m_ShippingLot = Value
				Me.DirtyFields("ShippingLot") = "ShippingLot"
				Me.AssignmentParams("@param_ShippingLot") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; independent of AllowExpiryClaim.
	''' </summary>
	Public Property AllowExpiryReplacement() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_AllowExpiryReplacement
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AllowExpiryReplacement") Then
					Throw New Fennoren.ExpressionFoundException("AllowExpiryReplacement")
				End If
				m_AllowExpiryReplacement = Value
				Me.DirtyFields("AllowExpiryReplacement") = "AllowExpiryReplacement"
				Me.AssignmentParams("@param_AllowExpiryReplacement") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer count; no range check here.
	''' </summary>
	Public Property NoOfMonthExpiryAllowed() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_NoOfMonthExpiryAllowed
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_NoOfMonthExpiryAllowed") Then
					Throw New Fennoren.ExpressionFoundException("NoOfMonthExpiryAllowed")
				End If
				m_NoOfMonthExpiryAllowed = Value
				Me.DirtyFields("NoOfMonthExpiryAllowed") = "NoOfMonthExpiryAllowed"
				Me.AssignmentParams("@param_NoOfMonthExpiryAllowed") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; separate from CashDiscountEligibility.
	''' </summary>
	Public Property ProductDiscountEligibility() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_ProductDiscountEligibility
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ProductDiscountEligibility") Then
					Throw New Fennoren.ExpressionFoundException("ProductDiscountEligibility")
				End If
				m_ProductDiscountEligibility = Value
				Me.DirtyFields("ProductDiscountEligibility") = "ProductDiscountEligibility"
				Me.AssignmentParams("@param_ProductDiscountEligibility") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; separate from ScheduleCode.
	''' </summary>
	Public Property ScheduleTypeCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_ScheduleTypeCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_ScheduleTypeCode") Then
					Throw New Fennoren.ExpressionFoundException("ScheduleTypeCode")
				End If
				m_ScheduleTypeCode = Value
				Me.DirtyFields("ScheduleTypeCode") = "ScheduleTypeCode"
				Me.AssignmentParams("@param_ScheduleTypeCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' String code; compared as text.
	''' </summary>
	Public Property AIOCDProductCode() As String
		Get
			If Me.IsAffected = False Then
				Return m_AIOCDProductCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As String)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AIOCDProductCode") Then
					Throw New Fennoren.ExpressionFoundException("AIOCDProductCode")
				End If
				m_AIOCDProductCode = Value
				Me.DirtyFields("AIOCDProductCode") = "AIOCDProductCode"
				Me.AssignmentParams("@param_AIOCDProductCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; independent of FreeScheme.
	''' </summary>
	Public Property FreeQuantity() As Double
		Get
			If Me.IsAffected = False Then
				Return m_FreeQuantity
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_FreeQuantity") Then
					Throw New Fennoren.ExpressionFoundException("FreeQuantity")
				End If
				m_FreeQuantity = Value
				Me.DirtyFields("FreeQuantity") = "FreeQuantity"
				Me.AssignmentParams("@param_FreeQuantity") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer; DiscountValue is stored separately.
	''' </summary>
	Public Property DiscountType() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_DiscountType
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_DiscountType") Then
					Throw New Fennoren.ExpressionFoundException("DiscountType")
				End If
				m_DiscountType = Value
				Me.DirtyFields("DiscountType") = "DiscountType"
				Me.AssignmentParams("@param_DiscountType") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; stored as given whatever DiscountType holds.
	''' </summary>
	Public Property DiscountValue() As Double
		Get
			If Me.IsAffected = False Then
				Return m_DiscountValue
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_DiscountValue") Then
					Throw New Fennoren.ExpressionFoundException("DiscountValue")
				End If
				m_DiscountValue = Value
				Me.DirtyFields("DiscountValue") = "DiscountValue"
				Me.AssignmentParams("@param_DiscountValue") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property HasProductOrderAttribute() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_HasProductOrderAttribute
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_HasProductOrderAttribute") Then
					Throw New Fennoren.ExpressionFoundException("HasProductOrderAttribute")
				End If
				m_HasProductOrderAttribute = Value
				Me.DirtyFields("HasProductOrderAttribute") = "HasProductOrderAttribute"
				Me.AssignmentParams("@param_HasProductOrderAttribute") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Date.MinValue until loaded or set.
	''' </summary>
	Public Property FirstPODate() As Date
		Get
			If Me.IsAffected = False Then
				Return m_FirstPODate
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_FirstPODate") Then
					Throw New Fennoren.ExpressionFoundException("FirstPODate")
				End If
				m_FirstPODate = Value
				Me.DirtyFields("FirstPODate") = "FirstPODate"
				Me.AssignmentParams("@param_FirstPODate") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Double; stored as given, not applied here.
	''' </summary>
	Public Property SaleprcieAndMrpCalcPercent() As Double
		Get
			If Me.IsAffected = False Then
				Return m_SaleprcieAndMrpCalcPercent
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_SaleprcieAndMrpCalcPercent") Then
					Throw New Fennoren.ExpressionFoundException("SaleprcieAndMrpCalcPercent")
				End If
				m_SaleprcieAndMrpCalcPercent = Value
				Me.DirtyFields("SaleprcieAndMrpCalcPercent") = "SaleprcieAndMrpCalcPercent"
				Me.AssignmentParams("@param_SaleprcieAndMrpCalcPercent") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; independent of GiftVoucherDenomination.
	''' </summary>
	Public Property IsGiftVoucherProducts() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_IsGiftVoucherProducts
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_IsGiftVoucherProducts") Then
					Throw New Fennoren.ExpressionFoundException("IsGiftVoucherProducts")
				End If
				m_IsGiftVoucherProducts = Value
				Me.DirtyFields("IsGiftVoucherProducts") = "IsGiftVoucherProducts"
				Me.AssignmentParams("@param_IsGiftVoucherProducts") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property AcceptRange4SerialNumber() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_AcceptRange4SerialNumber
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_AcceptRange4SerialNumber") Then
					Throw New Fennoren.ExpressionFoundException("AcceptRange4SerialNumber")
				End If
				m_AcceptRange4SerialNumber = Value
				Me.DirtyFields("AcceptRange4SerialNumber") = "AcceptRange4SerialNumber"
				Me.AssignmentParams("@param_AcceptRange4SerialNumber") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Integer, so a fractional denomination is rounded on load.
	''' </summary>
	Public Property GiftVoucherDenomination() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_GiftVoucherDenomination
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_GiftVoucherDenomination") Then
					Throw New Fennoren.ExpressionFoundException("GiftVoucherDenomination")
				End If
				m_GiftVoucherDenomination = Value
				Me.DirtyFields("GiftVoucherDenomination") = "GiftVoucherDenomination"
				Me.AssignmentParams("@param_GiftVoucherDenomination") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Long; the only 64-bit column in the record.
	''' </summary>
	Public Property Subclasscode() As Long
		Get
			If Me.IsAffected = False Then
				Return m_Subclasscode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Long)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_Subclasscode") Then
					Throw New Fennoren.ExpressionFoundException("Subclasscode")
				End If
				' Long accepts the full 64-bit range. A value queued here can exceed anything the
				' Integer fields of this class can hold.
				m_Subclasscode = Value
				Me.DirtyFields("Subclasscode") = "Subclasscode"
				Me.AssignmentParams("@param_Subclasscode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property BarCodeFromWeighingMachine() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_BarCodeFromWeighingMachine
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_BarCodeFromWeighingMachine") Then
					Throw New Fennoren.ExpressionFoundException("BarCodeFromWeighingMachine")
				End If
				m_BarCodeFromWeighingMachine = Value
				Me.DirtyFields("BarCodeFromWeighingMachine") = "BarCodeFromWeighingMachine"
				Me.AssignmentParams("@param_BarCodeFromWeighingMachine") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' An Integer, not a Boolean, so values other than 0 and 1 can be held.
	''' </summary>
	Public Property CheckCostInReturn() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_CheckCostInReturn
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_CheckCostInReturn") Then
					Throw New Fennoren.ExpressionFoundException("CheckCostInReturn")
				End If
				m_CheckCostInReturn = Value
				Me.DirtyFields("CheckCostInReturn") = "CheckCostInReturn"
				Me.AssignmentParams("@param_CheckCostInReturn") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Flag; stored as given.
	''' </summary>
	Public Property FrequentSaleProduct() As Boolean
		Get
			If Me.IsAffected = False Then
				Return m_FrequentSaleProduct
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_FrequentSaleProduct") Then
					Throw New Fennoren.ExpressionFoundException("FrequentSaleProduct")
				End If
				m_FrequentSaleProduct = Value
				Me.DirtyFields("FrequentSaleProduct") = "FrequentSaleProduct"
				Me.AssignmentParams("@param_FrequentSaleProduct") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
	''' <summary>
	''' Last property of the record. Its column is read last by the load, so an exception in any
	''' earlier conversion leaves it holding its previous value.
	''' </summary>
	Public Property OrgCode() As Integer
		Get
			If Me.IsAffected = False Then
				Return m_OrgCode
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Me.IsAffected = False Then
				If Me.ExpressionParams.ContainsKey("@param_OrgCode") Then
					Throw New Fennoren.ExpressionFoundException("OrgCode")
				End If
				' OrgCode returns the new value at once. The setter issues no database command of
				' its own; it only records the change in DirtyFields and AssignmentParams.
				m_OrgCode = Value
				Me.DirtyFields("OrgCode") = "OrgCode"
				Me.AssignmentParams("@param_OrgCode") = Value
			Else
				Throw New NoCurrentL_ProductException()
			End If
		End Set
	End Property
#End Region

#Region "Constructor(s)"
	''' <summary>
	''' Both constructors are Protected, so only derived classes call them. Table is assigned
	''' after MyBase.New returns, so anything the base constructor does runs before Table holds
	''' "L_Products". Transaction defaults to Nothing.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Connection and Transaction go to the base constructor as given. This constructor does
		' not inspect or check either of them.
		MyBase.New(Connection, Transaction)
		' Every instance gets the same table name. A derived class that needs a different table
		' must assign Table after this constructor returns, or this line overwrites it.
		Table = "L_Products"
	End Sub
	''' <summary>
	''' Condition and IsLockRequired are passed to the base unchanged; IsLockRequired defaults
	''' to False. Table is set only after the base constructor has run.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition is handed to the base as a plain string; this constructor does not parse or
		' inspect it.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "L_Products"
	End Sub
#End Region

#Region "Methods(s)"
	''' <summary>
	''' Copies the current row of Reader into the backing fields. Reader must already be
	''' positioned on a row. Fields are written directly rather than through the setters, so a
	''' load adds nothing to DirtyFields or AssignmentParams and ignores IsAffected and
	''' ExpressionParams. Changes queued before the load are not cleared here.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' Columns are read in a fixed sequence. When one conversion throws, the fields assigned
		' before it already hold the new row's values and the rest still hold the old ones, so the
		' object mixes two rows.
		Try
			' A NULL column leaves its field as it was. On a fresh object that is the type
			' default (0, False, Nothing or Date.MinValue); on a reused object it is the value
			' from the earlier row, which then carries over. GetOrdinal fails for a column the
			' query did not return, so the result set must include every column named in this
			' method.
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductCode"))) = False Then
				' CType from Object follows Visual Basic conversion rules. A value outside the
				' Int32 range throws OverflowException, and a fractional value is rounded to
				' the nearest even integer, so 2.5 becomes 2 and 3.5 becomes 4.
				m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Integer)
			End If
			' The text is taken as the provider returns it. Padding spaces from a fixed-width
			' column are kept, because the String conversion does not trim.
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductName"))) = False Then
				' A non-text column value is converted to its string form instead of failing.
				m_ProductName = CType(Reader.GetValue(Reader.GetOrdinal("ProductName")), String)
			End If
			' A numeric DivisionCode column would arrive as its digits in string form with no
			' leading zeros, because the conversion formats the number rather than copying any
			' text.
			If (Reader.IsDBNull(Reader.GetOrdinal("DivisionCode"))) = False Then
				m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			End If
			' The name passed to GetOrdinal must match the property name used as the setter's
			' DirtyFields key. Renaming in one place only would split where values are read from
			' and where writes are queued.
			If (Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode"))) = False Then
				m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
			End If
			' GetOrdinal is called twice for each column, once for the NULL test and once for the
			' read, so each column name is resolved two times per row.
			If (Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) = False Then
				m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
			End If
			' A long text value is copied whole. No length limit is applied between the column and
			' the field.
			If (Reader.IsDBNull(Reader.GetOrdinal("AlternateSupplierCodes"))) = False Then
				m_AlternateSupplierCodes = CType(Reader.GetValue(Reader.GetOrdinal("AlternateSupplierCodes")), String)
			End If
			' Unlike the Integer, Short and Byte conversions, converting to String has no numeric
			' range to exceed.
			If (Reader.IsDBNull(Reader.GetOrdinal("AlternateProductCode"))) = False Then
				m_AlternateProductCode = CType(Reader.GetValue(Reader.GetOrdinal("AlternateProductCode")), String)
			End If
			' A text column holding digits is parsed into the Integer. Text with letters throws
			' InvalidCastException and stops the load at this column.
			If (Reader.IsDBNull(Reader.GetOrdinal("UniversalProductCode"))) = False Then
				m_UniversalProductCode = CType(Reader.GetValue(Reader.GetOrdinal("UniversalProductCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("BookProductCode"))) = False Then
				m_BookProductCode = CType(Reader.GetValue(Reader.GetOrdinal("BookProductCode")), Integer)
			End If
			' OldCode becomes text whatever the column type. A date column, for instance, would
			' become a formatted date string rather than keep a Date value.
			If (Reader.IsDBNull(Reader.GetOrdinal("OldCode"))) = False Then
				m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ProtectedProducts"))) = False Then
				' A numeric column converts to True for any nonzero value and to False for
				' zero. A string value must parse as "True" or "False", or the conversion
				' throws.
				m_ProtectedProducts = CType(Reader.GetValue(Reader.GetOrdinal("ProtectedProducts")), Boolean)
			End If
			' Loaded independently of ProductName. The two can disagree after a load that failed
			' between them, since ProductName would hold the new row and this field the old one.
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductFullName"))) = False Then
				m_ProductFullName = CType(Reader.GetValue(Reader.GetOrdinal("ProductFullName")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("UnitOfMeasure"))) = False Then
				m_UnitOfMeasure = CType(Reader.GetValue(Reader.GetOrdinal("UnitOfMeasure")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("UnitDescription"))) = False Then
				m_UnitDescription = CType(Reader.GetValue(Reader.GetOrdinal("UnitDescription")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("BulkDescription"))) = False Then
				m_BulkDescription = CType(Reader.GetValue(Reader.GetOrdinal("BulkDescription")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("BarCodeDescription"))) = False Then
				m_BarCodeDescription = CType(Reader.GetValue(Reader.GetOrdinal("BarCodeDescription")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("PackageInformation"))) = False Then
				m_PackageInformation = CType(Reader.GetValue(Reader.GetOrdinal("PackageInformation")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("PackageId"))) = False Then
				m_PackageId = CType(Reader.GetValue(Reader.GetOrdinal("PackageId")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("Weight"))) = False Then
				' A decimal column is converted to binary Double. A value such as 0.1 is
				' therefore held with a tiny representation error, which shows up when amounts
				' are summed or compared for equality.
				m_Weight = CType(Reader.GetValue(Reader.GetOrdinal("Weight")), Double)
			End If
			' AllowFractions is loaded before the stock and price quantities, but the load does
			' not use it to round them. Quantities keep their fractional parts either way.
			If (Reader.IsDBNull(Reader.GetOrdinal("AllowFractions"))) = False Then
				m_AllowFractions = CType(Reader.GetValue(Reader.GetOrdinal("AllowFractions")), Boolean)
			End If
			' Minimum, maximum and reorder levels load in this order and are not compared with one
			' another on the way in.
			If (Reader.IsDBNull(Reader.GetOrdinal("MinimumStockLevel"))) = False Then
				m_MinimumStockLevel = CType(Reader.GetValue(Reader.GetOrdinal("MinimumStockLevel")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("MaximumStockLevel"))) = False Then
				m_MaximumStockLevel = CType(Reader.GetValue(Reader.GetOrdinal("MaximumStockLevel")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ReorderLevel"))) = False Then
				m_ReorderLevel = CType(Reader.GetValue(Reader.GetOrdinal("ReorderLevel")), Double)
			End If
			' MinMaxRatio and AutoMinMaxRatio come from separate columns. Neither is derived from
			' the stock levels loaded just before them.
			If (Reader.IsDBNull(Reader.GetOrdinal("MinMaxRatio"))) = False Then
				m_MinMaxRatio = CType(Reader.GetValue(Reader.GetOrdinal("MinMaxRatio")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AutoMinMaxRatio"))) = False Then
				m_AutoMinMaxRatio = CType(Reader.GetValue(Reader.GetOrdinal("AutoMinMaxRatio")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ScheduleCode"))) = False Then
				m_ScheduleCode = CType(Reader.GetValue(Reader.GetOrdinal("ScheduleCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("RopRatio"))) = False Then
				m_RopRatio = CType(Reader.GetValue(Reader.GetOrdinal("RopRatio")), Double)
			End If
			' MRP and the prices after it are Double. Binary rounding shows up in arithmetic: 0.1
			' and 0.2 loaded from two columns add to 0.30000000000000004, not 0.3.
			If (Reader.IsDBNull(Reader.GetOrdinal("MRP"))) = False Then
				m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice"))) = False Then
				m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit"))) = False Then
				m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode"))) = False Then
				m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AllowDirectInward"))) = False Then
				m_AllowDirectInward = CType(Reader.GetValue(Reader.GetOrdinal("AllowDirectInward")), Boolean)
			End If
			' SalePrice is read after MRP and PurchasePrice but comes from its own column only. No
			' margin, markup or percentage is applied during the load.
			If (Reader.IsDBNull(Reader.GetOrdinal("SalePrice"))) = False Then
				m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("SaleUnit"))) = False Then
				m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode"))) = False Then
				m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Integer)
			End If
			' StockReceived and TotalStock load separately. On a reused object, if StockReceived
			' converts but TotalStock throws, the object holds the new received figure with the
			' previous total.
			If (Reader.IsDBNull(Reader.GetOrdinal("StockReceived"))) = False Then
				m_StockReceived = CType(Reader.GetValue(Reader.GetOrdinal("StockReceived")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("TotalStock"))) = False Then
				m_TotalStock = CType(Reader.GetValue(Reader.GetOrdinal("TotalStock")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("StockType"))) = False Then
				' StockType is Short, so a column value outside -32,768 to 32,767 throws
				' OverflowException here and aborts the rest of the load.
				m_StockType = CType(Reader.GetValue(Reader.GetOrdinal("StockType")), Short)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("StockCheckDate"))) = False Then
				' The conversion needs a date value, or a string that parses as a date under
				' the current culture. Otherwise it throws and the fields after this line stay
				' unloaded.
				m_StockCheckDate = CType(Reader.GetValue(Reader.GetOrdinal("StockCheckDate")), Date)
			End If
			' A DateTime column value loads with its time part intact. The load does not truncate
			' dates to midnight.
			If (Reader.IsDBNull(Reader.GetOrdinal("StockAdjustmentDate"))) = False Then
				m_StockAdjustmentDate = CType(Reader.GetValue(Reader.GetOrdinal("StockAdjustmentDate")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("Remarks"))) = False Then
				m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If
			' Columns of other integer widths are converted too. A bigint value inside the Int32
			' range loads normally, and one beyond it throws OverflowException here.
			If (Reader.IsDBNull(Reader.GetOrdinal("CostCentre"))) = False Then
				m_CostCentre = CType(Reader.GetValue(Reader.GetOrdinal("CostCentre")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductType"))) = False Then
				m_ProductType = CType(Reader.GetValue(Reader.GetOrdinal("ProductType")), Integer)
			End If
			' TaxAmount, TotalTax and ItemCost load as Double from their own columns. The load
			' computes none of them from the others.
			If (Reader.IsDBNull(Reader.GetOrdinal("TaxAmount"))) = False Then
				m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("TaxId"))) = False Then
				m_TaxId = CType(Reader.GetValue(Reader.GetOrdinal("TaxId")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ResaleTaxApplicable"))) = False Then
				m_ResaleTaxApplicable = CType(Reader.GetValue(Reader.GetOrdinal("ResaleTaxApplicable")), Boolean)
			End If
			' CstOtherTax is text even though the tax fields around it are numeric. A numeric
			' column here would load as its formatted digits.
			If (Reader.IsDBNull(Reader.GetOrdinal("CstOtherTax"))) = False Then
				m_CstOtherTax = CType(Reader.GetValue(Reader.GetOrdinal("CstOtherTax")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("TotalTax"))) = False Then
				m_TotalTax = CType(Reader.GetValue(Reader.GetOrdinal("TotalTax")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ItemCost"))) = False Then
				m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
			End If
			' ExpiryDate loads whatever the column holds, past dates included. The load makes no
			' comparison with the current date.
			If (Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate"))) = False Then
				m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("BatchDescription"))) = False Then
				m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
			End If
			' FreeScheme loads as a Boolean, while FreeSchemeBasedon further on is a Byte. The
			' load does not check the two against each other.
			If (Reader.IsDBNull(Reader.GetOrdinal("FreeScheme"))) = False Then
				m_FreeScheme = CType(Reader.GetValue(Reader.GetOrdinal("FreeScheme")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("CashDiscountEligibility"))) = False Then
				m_CashDiscountEligibility = CType(Reader.GetValue(Reader.GetOrdinal("CashDiscountEligibility")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("DiscountPerAllowInBill"))) = False Then
				m_DiscountPerAllowInBill = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPerAllowInBill")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("Discount"))) = False Then
				m_Discount = CType(Reader.GetValue(Reader.GetOrdinal("Discount")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("TotalAmount"))) = False Then
				m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("StandardMargin"))) = False Then
				m_StandardMargin = CType(Reader.GetValue(Reader.GetOrdinal("StandardMargin")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("Margin"))) = False Then
				m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("MarginId"))) = False Then
				m_MarginId = CType(Reader.GetValue(Reader.GetOrdinal("MarginId")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ExpectedMargin"))) = False Then
				m_ExpectedMargin = CType(Reader.GetValue(Reader.GetOrdinal("ExpectedMargin")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax"))) = False Then
				m_SurchargeBeforeTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax"))) = False Then
				m_SurchargeAfterTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax")), Double)
			End If
			' TempOrderNo and TempOrderDate load in adjacent steps. On a reused object, a failure
			' in the date conversion leaves the new number paired with the previous date.
			If (Reader.IsDBNull(Reader.GetOrdinal("TempOrderNo"))) = False Then
				m_TempOrderNo = CType(Reader.GetValue(Reader.GetOrdinal("TempOrderNo")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("TempOrderDate"))) = False Then
				m_TempOrderDate = CType(Reader.GetValue(Reader.GetOrdinal("TempOrderDate")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("OrderUnit"))) = False Then
				m_OrderUnit = CType(Reader.GetValue(Reader.GetOrdinal("OrderUnit")), Double)
			End If
			' OrderQuantity and CalculateOrderQty are separate columns loaded without comparison,
			' so a row may hold different values in each.
			If (Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity"))) = False Then
				m_OrderQuantity = CType(Reader.GetValue(Reader.GetOrdinal("OrderQuantity")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("MarkForOrder"))) = False Then
				m_MarkForOrder = CType(Reader.GetValue(Reader.GetOrdinal("MarkForOrder")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("OrderAllId"))) = False Then
				m_OrderAllId = CType(Reader.GetValue(Reader.GetOrdinal("OrderAllId")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("CalculateOrderQty"))) = False Then
				m_CalculateOrderQty = CType(Reader.GetValue(Reader.GetOrdinal("CalculateOrderQty")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("SubLocation"))) = False Then
				m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("CategoryCode"))) = False Then
				m_CategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("CategoryCode")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("SubCategory"))) = False Then
				m_SubCategory = CType(Reader.GetValue(Reader.GetOrdinal("SubCategory")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("FlexCategoryCode"))) = False Then
				m_FlexCategoryCode = CType(Reader.GetValue(Reader.GetOrdinal("FlexCategoryCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ABCSaleQty"))) = False Then
				m_ABCSaleQty = CType(Reader.GetValue(Reader.GetOrdinal("ABCSaleQty")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ABCSaleValue"))) = False Then
				m_ABCSaleValue = CType(Reader.GetValue(Reader.GetOrdinal("ABCSaleValue")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ConvertionFactor"))) = False Then
				m_ConvertionFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvertionFactor")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ConvertionUnitDesc"))) = False Then
				m_ConvertionUnitDesc = CType(Reader.GetValue(Reader.GetOrdinal("ConvertionUnitDesc")), String)
			End If
			' TransactionId is an ordinary column in this load. It plays no part in choosing the
			' row; the reader is already positioned on it.
			If (Reader.IsDBNull(Reader.GetOrdinal("TransactionId"))) = False Then
				m_TransactionId = CType(Reader.GetValue(Reader.GetOrdinal("TransactionId")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("SoldProductId"))) = False Then
				m_SoldProductId = CType(Reader.GetValue(Reader.GetOrdinal("SoldProductId")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("WantedBookId"))) = False Then
				m_WantedBookId = CType(Reader.GetValue(Reader.GetOrdinal("WantedBookId")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AllId"))) = False Then
				m_AllId = CType(Reader.GetValue(Reader.GetOrdinal("AllId")), Integer)
			End If
			' BatchAndExpiryCompulsory loads after ExpiryDate and BatchDescription, and the load
			' does not check those two fields against it.
			If (Reader.IsDBNull(Reader.GetOrdinal("BatchAndExpiryCompulsory"))) = False Then
				m_BatchAndExpiryCompulsory = CType(Reader.GetValue(Reader.GetOrdinal("BatchAndExpiryCompulsory")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("BatchStockForWantedBook"))) = False Then
				m_BatchStockForWantedBook = CType(Reader.GetValue(Reader.GetOrdinal("BatchStockForWantedBook")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("UnitBasedBilling"))) = False Then
				m_UnitBasedBilling = CType(Reader.GetValue(Reader.GetOrdinal("UnitBasedBilling")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("DoNotCheckStock"))) = False Then
				m_DoNotCheckStock = CType(Reader.GetValue(Reader.GetOrdinal("DoNotCheckStock")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AcceptRate"))) = False Then
				m_AcceptRate = CType(Reader.GetValue(Reader.GetOrdinal("AcceptRate")), Boolean)
			End If
			' PriceLevel converts to Boolean, so a numeric level column of 2 or 3 would collapse
			' to True and lose which level it was.
			If (Reader.IsDBNull(Reader.GetOrdinal("PriceLevel"))) = False Then
				m_PriceLevel = CType(Reader.GetValue(Reader.GetOrdinal("PriceLevel")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("LastQuotePrice"))) = False Then
				m_LastQuotePrice = CType(Reader.GetValue(Reader.GetOrdinal("LastQuotePrice")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("PriceChange"))) = False Then
				m_PriceChange = CType(Reader.GetValue(Reader.GetOrdinal("PriceChange")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("CommodityCode"))) = False Then
				m_CommodityCode = CType(Reader.GetValue(Reader.GetOrdinal("CommodityCode")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("InstitutePrice"))) = False Then
				m_InstitutePrice = CType(Reader.GetValue(Reader.GetOrdinal("InstitutePrice")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("CtrlOrDCtrlProduct"))) = False Then
				m_CtrlOrDCtrlProduct = CType(Reader.GetValue(Reader.GetOrdinal("CtrlOrDCtrlProduct")), Boolean)
			End If
			' ImportedDate and IsImported load from separate columns. A row can carry a date with
			' IsImported False, and the load accepts that.
			If (Reader.IsDBNull(Reader.GetOrdinal("ImportedDate"))) = False Then
				m_ImportedDate = CType(Reader.GetValue(Reader.GetOrdinal("ImportedDate")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("IsImported"))) = False Then
				m_IsImported = CType(Reader.GetValue(Reader.GetOrdinal("IsImported")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("FileName"))) = False Then
				m_FileName = CType(Reader.GetValue(Reader.GetOrdinal("FileName")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("LPName"))) = False Then
				m_LPName = CType(Reader.GetValue(Reader.GetOrdinal("LPName")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("GodownNumber"))) = False Then
				m_GodownNumber = CType(Reader.GetValue(Reader.GetOrdinal("GodownNumber")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) = False Then
				m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) = False Then
				m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) = False Then
				m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) = False Then
				m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("isActive"))) = False Then
				' Byte accepts only 0 to 255. A negative or larger column value throws
				' OverflowException.
				m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Byte)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryClaim"))) = False Then
				m_AllowExpiryClaim = CType(Reader.GetValue(Reader.GetOrdinal("AllowExpiryClaim")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("BrandCode"))) = False Then
				m_BrandCode = CType(Reader.GetValue(Reader.GetOrdinal("BrandCode")), Integer)
			End If
			' FreeSchemeBasedon has the same 0 to 255 Byte limit as isActive. An overflow at this
			' column leaves every column after it unread for this row.
			If (Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeBasedon"))) = False Then
				m_FreeSchemeBasedon = CType(Reader.GetValue(Reader.GetOrdinal("FreeSchemeBasedon")), Byte)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("DoNotCheckCostInBill"))) = False Then
				m_DoNotCheckCostInBill = CType(Reader.GetValue(Reader.GetOrdinal("DoNotCheckCostInBill")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductGroupCode"))) = False Then
				m_ProductGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductGroupCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductStrengthCode"))) = False Then
				m_ProductStrengthCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductStrengthCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("PackingCode"))) = False Then
				m_PackingCode = CType(Reader.GetValue(Reader.GetOrdinal("PackingCode")), Integer)
			End If
			' ComputedMinStock and ComputedMaxStock are loaded, not computed, by this method. They
			' are copied from their columns like any other Double.
			If (Reader.IsDBNull(Reader.GetOrdinal("ComputedMinStock"))) = False Then
				m_ComputedMinStock = CType(Reader.GetValue(Reader.GetOrdinal("ComputedMinStock")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ComputedMaxStock"))) = False Then
				m_ComputedMaxStock = CType(Reader.GetValue(Reader.GetOrdinal("ComputedMaxStock")), Double)
			End If
			' ProductRemark is Integer while Remarks is String. A text column here is parsed as a
			' number, and words in it make the conversion throw InvalidCastException.
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductRemark"))) = False Then
				m_ProductRemark = CType(Reader.GetValue(Reader.GetOrdinal("ProductRemark")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductDrugCode"))) = False Then
				m_ProductDrugCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductDrugCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("IsMatrixProduct"))) = False Then
				m_IsMatrixProduct = CType(Reader.GetValue(Reader.GetOrdinal("IsMatrixProduct")), Boolean)
			End If
			' The five AttributeCount columns are read in number order. The load does not relate
			' any of them to IsMatrixProduct, which is read just before.
			If (Reader.IsDBNull(Reader.GetOrdinal("AttributeCount1"))) = False Then
				m_AttributeCount1 = CType(Reader.GetValue(Reader.GetOrdinal("AttributeCount1")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AttributeCount2"))) = False Then
				m_AttributeCount2 = CType(Reader.GetValue(Reader.GetOrdinal("AttributeCount2")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AttributeCount3"))) = False Then
				m_AttributeCount3 = CType(Reader.GetValue(Reader.GetOrdinal("AttributeCount3")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AttributeCount4"))) = False Then
				m_AttributeCount4 = CType(Reader.GetValue(Reader.GetOrdinal("AttributeCount4")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AttributeCount5"))) = False Then
				m_AttributeCount5 = CType(Reader.GetValue(Reader.GetOrdinal("AttributeCount5")), Integer)
			End If
			' A percentage above 100 or below 0 loads unchanged. The conversion to Double is the
			' only processing applied.
			If (Reader.IsDBNull(Reader.GetOrdinal("DefaultDiscountPercentage"))) = False Then
				m_DefaultDiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DefaultDiscountPercentage")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("DonotPrintBarcode"))) = False Then
				m_DonotPrintBarcode = CType(Reader.GetValue(Reader.GetOrdinal("DonotPrintBarcode")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductLevelDiscount"))) = False Then
				m_ProductLevelDiscount = CType(Reader.GetValue(Reader.GetOrdinal("ProductLevelDiscount")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("Markup"))) = False Then
				m_Markup = CType(Reader.GetValue(Reader.GetOrdinal("Markup")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("MarkDown"))) = False Then
				m_MarkDown = CType(Reader.GetValue(Reader.GetOrdinal("MarkDown")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ReworkSalePrice"))) = False Then
				m_ReworkSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("ReworkSalePrice")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("MultipleInput"))) = False Then
				m_MultipleInput = CType(Reader.GetValue(Reader.GetOrdinal("MultipleInput")), Boolean)
			End If
			' LpPackageInformation is read from its own column. PackageInformation, loaded much
			' earlier, is neither consulted nor overwritten.
			If (Reader.IsDBNull(Reader.GetOrdinal("LpPackageInformation"))) = False Then
				m_LpPackageInformation = CType(Reader.GetValue(Reader.GetOrdinal("LpPackageInformation")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AllowNegativeStock"))) = False Then
				m_AllowNegativeStock = CType(Reader.GetValue(Reader.GetOrdinal("AllowNegativeStock")), Boolean)
			End If
			' OrderDate and OrderTime are both full Date values from separate columns. They are
			' not combined into a single moment here.
			If (Reader.IsDBNull(Reader.GetOrdinal("OrderDate"))) = False Then
				m_OrderDate = CType(Reader.GetValue(Reader.GetOrdinal("OrderDate")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("OrderTime"))) = False Then
				' OrderTime is loaded as a full Date, so whatever date part the column carries
				' comes with the time.
				m_OrderTime = CType(Reader.GetValue(Reader.GetOrdinal("OrderTime")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("RateGroupCode"))) = False Then
				m_RateGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("RateGroupCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ConversionCaseLot"))) = False Then
				m_ConversionCaseLot = CType(Reader.GetValue(Reader.GetOrdinal("ConversionCaseLot")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ShippingLot"))) = False Then
				m_ShippingLot = CType(Reader.GetValue(Reader.GetOrdinal("ShippingLot")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryReplacement"))) = False Then
				m_AllowExpiryReplacement = CType(Reader.GetValue(Reader.GetOrdinal("AllowExpiryReplacement")), Boolean)
			End If
			' NoOfMonthExpiryAllowed loads as a plain Integer count. Zero and negative values pass
			' through unchanged.
			If (Reader.IsDBNull(Reader.GetOrdinal("NoOfMonthExpiryAllowed"))) = False Then
				m_NoOfMonthExpiryAllowed = CType(Reader.GetValue(Reader.GetOrdinal("NoOfMonthExpiryAllowed")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountEligibility"))) = False Then
				m_ProductDiscountEligibility = CType(Reader.GetValue(Reader.GetOrdinal("ProductDiscountEligibility")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("ScheduleTypeCode"))) = False Then
				m_ScheduleTypeCode = CType(Reader.GetValue(Reader.GetOrdinal("ScheduleTypeCode")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AIOCDProductCode"))) = False Then
				m_AIOCDProductCode = CType(Reader.GetValue(Reader.GetOrdinal("AIOCDProductCode")), String)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("FreeQuantity"))) = False Then
				m_FreeQuantity = CType(Reader.GetValue(Reader.GetOrdinal("FreeQuantity")), Double)
			End If
			' DiscountType loads before DiscountValue. The load does not interpret the type to
			' scale or check the value.
			If (Reader.IsDBNull(Reader.GetOrdinal("DiscountType"))) = False Then
				m_DiscountType = CType(Reader.GetValue(Reader.GetOrdinal("DiscountType")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("DiscountValue"))) = False Then
				m_DiscountValue = CType(Reader.GetValue(Reader.GetOrdinal("DiscountValue")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("HasProductOrderAttribute"))) = False Then
				m_HasProductOrderAttribute = CType(Reader.GetValue(Reader.GetOrdinal("HasProductOrderAttribute")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("FirstPODate"))) = False Then
				m_FirstPODate = CType(Reader.GetValue(Reader.GetOrdinal("FirstPODate")), Date)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("SaleprcieAndMrpCalcPercent"))) = False Then
				m_SaleprcieAndMrpCalcPercent = CType(Reader.GetValue(Reader.GetOrdinal("SaleprcieAndMrpCalcPercent")), Double)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("IsGiftVoucherProducts"))) = False Then
				m_IsGiftVoucherProducts = CType(Reader.GetValue(Reader.GetOrdinal("IsGiftVoucherProducts")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("AcceptRange4SerialNumber"))) = False Then
				m_AcceptRange4SerialNumber = CType(Reader.GetValue(Reader.GetOrdinal("AcceptRange4SerialNumber")), Boolean)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("GiftVoucherDenomination"))) = False Then
				m_GiftVoucherDenomination = CType(Reader.GetValue(Reader.GetOrdinal("GiftVoucherDenomination")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("Subclasscode"))) = False Then
				' Subclasscode is the only Long field, so values beyond the Int32 range load
				' without overflow.
				m_Subclasscode = CType(Reader.GetValue(Reader.GetOrdinal("Subclasscode")), Long)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("BarCodeFromWeighingMachine"))) = False Then
				m_BarCodeFromWeighingMachine = CType(Reader.GetValue(Reader.GetOrdinal("BarCodeFromWeighingMachine")), Boolean)
			End If
			' CheckCostInReturn is Integer. If its column is a bit, a true value loads as -1 under
			' Visual Basic conversion rules, not as 1, and false loads as 0.
			If (Reader.IsDBNull(Reader.GetOrdinal("CheckCostInReturn"))) = False Then
				m_CheckCostInReturn = CType(Reader.GetValue(Reader.GetOrdinal("CheckCostInReturn")), Integer)
			End If
			If (Reader.IsDBNull(Reader.GetOrdinal("FrequentSaleProduct"))) = False Then
				m_FrequentSaleProduct = CType(Reader.GetValue(Reader.GetOrdinal("FrequentSaleProduct")), Boolean)
			End If
			' This is the last column read. Adding a column needs a field, a property and a
			' line here, all spelled the same.
			If (Reader.IsDBNull(Reader.GetOrdinal("OrgCode"))) = False Then
				m_OrgCode = CType(Reader.GetValue(Reader.GetOrdinal("OrgCode")), Integer)
			End If
		Catch ex As Exception
			' The exception is passed on to the caller. Nothing is rolled back, so the fields keep
			' whatever the load had assigned before the failure.
			Throw ex
		End Try
	End Sub

	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim PropertyName As String
		' A PropertyTable of Nothing throws NullReferenceException at Keys, and the Catch passes
		' it on.
		Try
			' Enumerating Keys while writing is allowed here because only DirtyFields and
			' AssignmentParams change, never PropertyTable itself. An empty table queues nothing.
			' Only space characters are removed, so tabs or other whitespace in a key stay in the
			' column name.
			For Each PropertyName In PropertyTable.Keys
				' The dirty entry is the key with its spaces removed, the name the property setter
				' would use; its parameter name drops the spaces the same way.
				Me.DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
				' Indexer assignment replaces a value queued earlier for the same parameter,
				' whether it came from a setter or an earlier call, so the last write wins.
				Me.AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
			Next
		Catch ex As Exception
			' Any failure reaches the caller after the entries visited so far have already been
			' queued. Earlier keys therefore stay dirty even when a later one fails.
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Fills each key of PropertyTable with the current value of the public property whose name
	''' is the key with every space removed. For example, a key "Sale Price" receives the value
	''' of SalePrice. The lookup runs on the runtime type, so properties declared on a derived
	''' class or inherited from GenericWrapper are found as well. Name matching is
	''' case-sensitive.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		' Only the values of PropertyTable change; its keys stay as the caller supplied them. The
		' method does not reassign the PropertyTable reference, so the caller sees the results
		' through the same Hashtable object it passed in.
		Try
			' The keys are copied into ht first because PropertyTable is written inside the
			' loop. Writing to a Hashtable while enumerating its own Keys changes its version,
			' and the next iteration would throw InvalidOperationException.
			Dim ht As New Hashtable(), t As Type = Me.GetType(), FieldName As String
			' Holds the reflected property for the current key, or Nothing when the runtime type
			' has no public property of that exact name.
			Dim o As PropertyInfo
			' An empty PropertyTable leaves the method with nothing read and nothing changed.
			For Each FieldName In PropertyTable.Keys
				' Hashtable keys are unique, so this Add cannot meet a duplicate. The values are
				' copied as well, but only the keys of ht are used afterwards.
				ht.Add(FieldName, PropertyTable(FieldName))
			Next
			' Two keys that differ only by spaces, such as "Sale Price" and "SalePrice", both
			' resolve to SalePrice and end up holding the same value. Values queued by
			' SetProperties are not reflected here, because that method leaves the backing fields
			' unchanged.
			For Each FieldName In ht.Keys
				' Replace removes every space, not only leading or trailing ones, so "Sale
				' Price" and "SalePrice" look up the same property.
				o = t.GetProperty(Replace(FieldName, " ", ""))
				If Not o Is Nothing Then
					' The value is read through the getter. When IsAffected is True, the
					' getter's NoCurrentL_ProductException reaches the caller wrapped in a
					' TargetInvocationException raised by reflection.
					PropertyTable(FieldName) = o.GetValue(Me, Nothing)
				Else
					' Keys are visited in Hashtable order, not insertion order. Entries
					' visited before an unknown name have already been overwritten, so
					' PropertyTable is left partly filled when this exception is thrown.
					Throw (New PropertyNotFoundException("Property Not Found : " & Replace(FieldName, " ", "") & " in type L_Product", Replace(FieldName, " ", ""), "L_Product"))
				End If
			Next

		Catch ex As Exception
			' Whether the failure came from reflection, from a getter or from the unknown-name
			' check, it reaches the caller with its type unchanged.
			Throw ex
		End Try
	End Sub

#End Region
End Class
