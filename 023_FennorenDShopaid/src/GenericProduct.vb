#If Not ExcludeSchema Then

Imports Fennoren

''' <summary>
''' This is the base record for the Products table. Each column has a backing field, a guarded
''' property and a line in the row loader. It is MustInherit, so only derived classes are created,
''' through the protected constructors. Setters record every change in DirtyFields and
''' AssignmentParams. Loading a row through SetFieldValuesToFieldMembers records nothing.
''' </summary>
<Serializable()> Public MustInherit Class GenericProduct
Inherits GenericWrapper

	''' <summary>
	''' Backing fields keep their .NET defaults until a row is loaded or a setter runs: 0 for
	''' numbers, False for Boolean, Nothing for String and DateTime.MinValue for DateTime. A column
	''' that is null in the database looks the same as one holding that default.
	''' </summary>
	Private m_ProductCode As Integer
	''' <summary>
	''' m_ProductName and the other String fields start as Nothing rather than "", so calling Length
	''' or Trim on a getter result before any load or set throws NullReferenceException.
	''' </summary>
	Private m_ProductName As String
	Private m_DivisionCode As String
	Private m_ManufacturerCode As String
	Private m_SupplierCode As String
	Private m_AlternateSupplierCodes As String
	Private m_AlternateProductCode As String
	''' <summary>
	''' m_UniversalProductCode is a 32-bit Integer, so no value above 2,147,483,647 can reach it,
	''' whether it comes from the loader or from the setter's parameter.
	''' </summary>
	Private m_UniversalProductCode As Integer
	Private m_BookProductCode As Integer
	Private m_OldCode As String
	''' <summary>
	''' m_ProtectedProducts is the first Boolean field; like every other Boolean here, it cannot
	''' tell an unloaded column from a stored false.
	''' </summary>
	Private m_ProtectedProducts As Boolean
	Private m_ProductFullName As String
	Private m_UnitOfMeasure As Integer
	Private m_UnitDescription As String
	Private m_BulkDescription As String
	Private m_BarCodeDescription As String
	Private m_PackageInformation As String
	Private m_PackageId As Integer
	''' <summary>
	''' m_Weight and the other Double fields hold binary floating point, so 0.1 set here reads back
	''' as the nearest Double, and 0.1 + 0.2 is not exactly 0.3.
	''' </summary>
	Private m_Weight As Double
	Private m_AllowFractions As Boolean
	Private m_MinimumStockLevel As Double
	Private m_MaximumStockLevel As Double
	Private m_ReorderLevel As Double
	Private m_MinMaxRatio As Double
	Private m_AutoMinMaxRatio As Double
	Private m_ScheduleCode As Integer
	Private m_RopRatio As Double
	Private m_MRP As Double
	Private m_PurchasePrice As Double
	Private m_PurchaseUnit As Double
	Private m_PurchaseTaxCode As Integer
	Private m_AllowDirectInward As Boolean
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	Private m_SalesTaxCode As Integer
	Private m_StockReceived As Double
	Private m_TotalStock As Double
	''' <summary>
	''' m_StockType is 16 bits wide; both its loader line and its setter parameter limit it to
	''' -32,768 to 32,767.
	''' </summary>
	Private m_StockType As Short
	''' <summary>
	''' m_StockCheckDate and the other DateTime fields are value types and can never be Nothing, so
	''' DateTime.MinValue is the only sign that no value arrived.
	''' </summary>
	Private m_StockCheckDate As DateTime
	Private m_StockAdjustmentDate As DateTime
	Private m_Remarks As String
	Private m_CostCentre As Integer
	Private m_ProductType As Integer
	Private m_TaxAmount As Double
	Private m_TaxId As Integer
	Private m_ResaleTaxApplicable As Boolean
	Private m_CstOtherTax As String
	Private m_TotalTax As Double
	Private m_ItemCost As Double
	Private m_ExpiryDate As DateTime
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
	Private m_TempOrderNo As Integer
	Private m_TempOrderDate As DateTime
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
	Private m_ConvertionFactor As Integer
	Private m_ConvertionUnitDesc As String
	Private m_TransactionId As Integer
	Private m_SoldProductId As Integer
	Private m_WantedBookId As Integer
	Private m_AllId As Integer
	Private m_BatchAndExpiryCompulsory As Boolean
	Private m_BatchStockForWantedBook As Boolean
	Private m_UnitBasedBilling As Boolean
	Private m_DoNotCheckStock As Boolean
	Private m_AcceptRate As Boolean
	Private m_PriceLevel As Boolean
	Private m_LastQuotePrice As Double
	Private m_PriceChange As Double
	Private m_CommodityCode As String
	Private m_InstitutePrice As Double
	Private m_CtrlOrDCtrlProduct As Boolean
	Private m_ImportedDate As DateTime
	Private m_IsImported As Boolean
	Private m_FileName As String
	Private m_LPName As String
	Private m_GodownNumber As Integer
	Private m_CreationDate As DateTime
	Private m_CreatedbyUser As String
	Private m_ModifiedDate As DateTime
	Private m_ModifiedbyUser As String
	''' <summary>
	''' m_isActive is an unsigned 8-bit Byte, so 0 and 1 load unchanged while -1 cannot fit.
	''' </summary>
	Private m_isActive As Byte
	Private m_AllowExpiryClaim As Boolean
	Private m_BrandCode As Integer
	''' <summary>
	''' m_FreeSchemeBasedon is the second Byte field and has the same 0 to 255 range as m_isActive.
	''' </summary>
	Private m_FreeSchemeBasedon As Byte
	Private m_DoNotCheckCostInBill As Boolean
	Private m_ProductGroupCode As Integer
	Private m_ProductStrengthCode As Integer
	Private m_PackingCode As Integer
	Private m_ComputedMinStock As Double
	Private m_ComputedMaxStock As Double
	Private m_ProductRemark As Integer
	Private m_ProductDrugCode As Integer
	''' <summary>
	''' m_IsMatrixProduct is an Integer even though its name reads like a flag, so values such as 2
	''' are kept as they are.
	''' </summary>
	Private m_IsMatrixProduct As Integer
	Private m_AttributeCount1 As Integer
	Private m_AttributeCount2 As Integer
	Private m_AttributeCount3 As Integer
	Private m_AttributeCount4 As Integer
	Private m_AttributeCount5 As Integer
	Private m_DefaultDiscountPercentage As Double
	Private m_DonotPrintBarcode As Boolean
	Private m_ProductLevelDiscount As Boolean
	Private m_Markup As Double
	Private m_MarkDown As Double
	Private m_ReworkSalePrice As Boolean
	Private m_MultipleInput As Integer
	Private m_LpPackageInformation As String
	Private m_AllowNegativeStock As Boolean
	Private m_OrderDate As DateTime
	''' <summary>
	''' m_OrderTime is kept apart from m_OrderDate; nothing in this class combines the two into one
	''' moment.
	''' </summary>
	Private m_OrderTime As DateTime
	Private m_RateGroupCode As Integer
	Private m_ConversionCaseLot As Integer
	Private m_ShippingLot As String
	Private m_AllowExpiryReplacement As Boolean
	Private m_NoOfMonthExpiryAllowed As Integer
	Private m_ProductDiscountEligibility As Boolean
	Private m_ScheduleTypeCode As Integer
	Private m_AIOCDProductCode As String
	Private m_FreeQuantity As Double
	Private m_DiscountType As Integer
	Private m_DiscountValue As Double
	Private m_HasProductOrderAttribute As Boolean
	Private m_FirstPODate As DateTime
	Private m_SaleprcieAndMrpCalcPercent As Double
	Private m_IsGiftVoucherProducts As Boolean
	Private m_AcceptRange4SerialNumber As Boolean
	Private m_GiftVoucherDenomination As Integer
	''' <summary>
	''' m_Subclasscode keeps its lower-case "code" in the field, property, tracking keys and loader
	''' column name alike.
	''' </summary>
	Private m_Subclasscode As String
	Private m_BarCodeFromWeighingMachine As Boolean
	Private m_CheckCostInReturn As Integer
	Private m_FrequentSaleProduct As Boolean
	Private m_RateType As Integer
	Private m_TouchscreenName As String
	Private m_FreeType As Integer
	Private m_LooseQtyasNewBatch As Boolean
	Private m_AllowSlabBilling As Boolean
	Private m_ProductTypeForProduction As Integer
	Private m_RecipeCode As Integer
	Private m_DefaultUnitType As Integer
	Private m_PIstatus As Integer
	Private m_LastPiConfirmedDate As DateTime
	Private m_BarCodeDesign As String
	Private m_AcceptRemarksInBill As Boolean
	Private m_Classification As Integer
	Private m_TimeSlot As Integer
	Private m_IsBundle As Boolean
	Private m_ColorCode As Integer
	Private m_GenderCode As Integer
	Private m_SizeCode As Integer
	Private m_GiftCard As Integer
	Private m_ToonLabel As Integer
	Private m_GarmentType As Integer
	Private m_AgeGroup As Integer
	Private m_Season As Integer
	Private m_DailyStockEntry As Boolean
	Private m_ModifierApplicable As Boolean
	Private m_ModifierType As Integer
	Private m_AcceptZeroRate As Integer
	Private m_ExciseDutyCode As Integer
	Private m_IndentProductGroupCode As Integer
	Private m_IsMultiBatch As Boolean
	Private m_IsSingleBatch As Boolean
	Private m_MarkUpRate1 As Double
	Private m_MarkDownRate1 As Double
	Private m_MarkUpRate2 As Double
	Private m_MarkDownRate2 As Double
	Private m_Yield As Double
	Private m_RefProductCode As Integer
	Private m_Volume As Double
	Private m_MeasurementID As Integer
	Private m_CountryCode As Integer
	Private m_AcceptWMQty As Integer
	Private m_SingleBatchBasedOnRate As Integer
	Private m_TenderNo As String
	Private m_Strength1 As String
	Private m_Strength2 As String
	Private m_Strength3 As String
	Private m_Strength4 As String
	Private m_Strength5 As String
	Private m_IngredientCode1 As Integer
	Private m_IngredientCode2 As Integer
	Private m_IngredientCode3 As Integer
	Private m_IngredientCode4 As Integer
	Private m_IngredientCode5 As Integer
	Private m_OrderType As Integer
	Private m_StockUOM As Integer
	Private m_PriceUOM As Integer
	Private m_DefaultSaleUOM As Integer
	Private m_DefaultPurchaseUOM As Integer
	Private m_ReportingUOM As Integer
	Private m_LastPurchasedUOM As Integer
	''' <summary>
	''' m_TreatmentCodes, like m_CoverageGroupCodes, is a single String; any list it holds stays
	''' packed inside the text, because this class never splits it.
	''' </summary>
	Private m_TreatmentCodes As String
	Private m_InsuranceType As Integer
	Private m_CoverageGroupCodes As String
	''' <summary>
	''' m_MultipleUOM is the last field declared, and its column is also the last one
	''' SetFieldValuesToFieldMembers reads.
	''' </summary>
	Private m_MultipleUOM As Integer


	''' <summary>
	''' ProductCode is an Integer column. On a new instance it reads 0 until a row is loaded or a
	''' value is set.
	''' </summary>
	Public Property ProductCode() As Integer

		Get

			' Reading is refused while IsAffected is true. The same guard appears on every getter
			' and setter in this class, and NoCurrentProductException is thrown instead of
			' returning a stale field.
			If Not Me.IsAffected Then
				' The field is returned as it stands. After a successful set the new value shows
				' here at once, before anything is sent to the database.
				Return m_ProductCode
			Else
				' No argument is passed to this exception, unlike ExpressionFoundException below,
				' so a handler cannot tell from it alone which property was read.
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			' A rejected set changes nothing: the guard runs before any field or tracking table is
			' touched.
			If Not Me.IsAffected Then
			
				' An entry under "@param_ProductCode" in ExpressionParams means this column is
				' already set from an expression. A literal value cannot be queued as well, so the
				' setter refuses. The check runs before the field is written, so on rejection the
				' field, DirtyFields and AssignmentParams all stay unchanged.
				If ExpressionParams.ContainsKey("@param_ProductCode") Then
				
					' The argument is the bare property name, not the "@param_" key, so a handler
					' can map it straight back to ProductCode.
					Throw New ExpressionFoundException("ProductCode")
					
				End If

				' The old value is not compared, so assigning the value the field already holds
				' still marks ProductCode dirty and queues it again.
				m_ProductCode = Value
				' DirtyFields is keyed by the property name and AssignmentParams by "@param_" plus
				' that name. The same string appears in the ExpressionParams key and the exception
				' argument above, and as the column name in SetFieldValuesToFieldMembers. Renaming
				' a property means changing all five together. Assigning twice overwrites the
				' entry, so only the last value is recorded.
				DirtyFields.Item("ProductCode") = "ProductCode"

				' This entry holds the value that will be sent for the column. The field above
				' only serves later reads through the getter, and the two are written together so
				' they agree.
				AssignmentParams.Item("@param_ProductCode") = Value
			Else
				' Getter and setter raise the same exception type, so the type alone does not show
				' whether a read or a write was refused.
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductName is a String. It reads Nothing when the column is null on a freshly loaded
	''' instance.
	''' </summary>
	Public Property ProductName() As String

		Get

			If Not Me.IsAffected Then
				' A loaded empty string and a null column differ here: the first returns "", the
				' second leaves Nothing on a new instance.
				Return m_ProductName
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				' Once an expression is registered for ProductName, every later assignment fails
				' here until that entry leaves ExpressionParams.
				If ExpressionParams.ContainsKey("@param_ProductName") Then
				
					Throw New ExpressionFoundException("ProductName")
					
				End If

				' Nothing is accepted without complaint and queued as the parameter value; no
				' length or content check runs.
				m_ProductName = Value
				DirtyFields.Item("ProductName") = "ProductName"

				' Strings are immutable, so the text queued here cannot change later, even if the
				' caller reuses its variable.
				AssignmentParams.Item("@param_ProductName") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DivisionCode is text, not a number, so leading zeros or letters in the column are kept
	''' exactly.
	''' </summary>
	Public Property DivisionCode() As String

		Get

			If Not Me.IsAffected Then
				' The text is returned untrimmed, so padding that the column stores comes back
				' with it.
				Return m_DivisionCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				' The lookup key and the exception argument differ only by the "@param_" prefix;
				' both are literals and must be kept in step.
				If ExpressionParams.ContainsKey("@param_DivisionCode") Then
				
					Throw New ExpressionFoundException("DivisionCode")
					
				End If

				' Because the field is a String, "007" keeps its leading zeros, which an Integer
				' property would drop.
				m_DivisionCode = Value
				DirtyFields.Item("DivisionCode") = "DivisionCode"

				' In VB, "" = Nothing compares True, but the two are different values, so what is
				' queued depends on which one the caller passed.
				AssignmentParams.Item("@param_DivisionCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ManufacturerCode is held as a String. Comparisons against it are ordinal string comparisons
	''' unless the caller chooses otherwise.
	''' </summary>
	Public Property ManufacturerCode() As String

		Get

			If Not Me.IsAffected Then
				' A null column read into a new instance returns Nothing, and a VB = comparison
				' against "" then succeeds while a .Equals call on the result would throw.
				Return m_ManufacturerCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
				
					Throw New ExpressionFoundException("ManufacturerCode")
					
				End If

				' Setting ManufacturerCode leaves SupplierCode and every other property untouched;
				' each column is tracked on its own.
				m_ManufacturerCode = Value
				' The name is stored as both key and value, the same shape that SetProperties
				' writes for a column named in its table.
				DirtyFields.Item("ManufacturerCode") = "ManufacturerCode"

				AssignmentParams.Item("@param_ManufacturerCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SupplierCode is a String column. A null value leaves Nothing after loading.
	''' </summary>
	Public Property SupplierCode() As String

		Get

			If Not Me.IsAffected Then
				' On a new instance a null column returns Nothing here, so SupplierCode = "X"
				' works in VB while SupplierCode.Length would throw.
				Return m_SupplierCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then
				
					Throw New ExpressionFoundException("SupplierCode")
					
				End If

				' The code is stored as given; nothing here checks that it refers to an existing
				' supplier.
				m_SupplierCode = Value
				DirtyFields.Item("SupplierCode") = "SupplierCode"

				AssignmentParams.Item("@param_SupplierCode") = Value
			Else
				' Reaching this line means IsAffected was true on entry, so nothing was written
				' for SupplierCode.
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AlternateSupplierCodes is a single String. Any structure inside it is left to the caller;
	''' this class neither splits nor checks it.
	''' </summary>
	Public Property AlternateSupplierCodes() As String

		Get

			If Not Me.IsAffected Then
				Return m_AlternateSupplierCodes
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				' A typo in this literal would stop the check from ever matching, letting a
				' literal value be queued alongside an expression for the same column.
				If ExpressionParams.ContainsKey("@param_AlternateSupplierCodes") Then
				
					Throw New ExpressionFoundException("AlternateSupplierCodes")
					
				End If

				' The whole string is replaced; there is no way here to add or remove one code
				' without rewriting the full text.
				m_AlternateSupplierCodes = Value
				DirtyFields.Item("AlternateSupplierCodes") = "AlternateSupplierCodes"

				AssignmentParams.Item("@param_AlternateSupplierCodes") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AlternateProductCode is a String, unlike ProductCode, so the two cannot be compared without
	''' a conversion.
	''' </summary>
	Public Property AlternateProductCode() As String

		Get

			If Not Me.IsAffected Then
				' As text, "0042" and "42" are different values here, whereas ProductCode would
				' hold both as the number 42.
				Return m_AlternateProductCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AlternateProductCode") Then
				
					Throw New ExpressionFoundException("AlternateProductCode")
					
				End If

				m_AlternateProductCode = Value
				DirtyFields.Item("AlternateProductCode") = "AlternateProductCode"

				' Setting AlternateProductCode queues nothing for ProductCode; the two columns are
				' sent independently.
				AssignmentParams.Item("@param_AlternateProductCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' UniversalProductCode is an Integer. A column value above 2,147,483,647 cannot load and
	''' throws OverflowException.
	''' </summary>
	Public Property UniversalProductCode() As Integer

		Get

			If Not Me.IsAffected Then
				Return m_UniversalProductCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			' A caller holding a Long must narrow it to Integer before this setter runs, and with
			' implicit narrowing a value past 2,147,483,647 throws OverflowException at the call.
			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_UniversalProductCode") Then
				
					Throw New ExpressionFoundException("UniversalProductCode")
					
				End If

				' Negative numbers are accepted, since the Integer type is the only limit on this
				' value.
				m_UniversalProductCode = Value
				DirtyFields.Item("UniversalProductCode") = "UniversalProductCode"

				AssignmentParams.Item("@param_UniversalProductCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BookProductCode is an Integer column. It reads 0 when the column is null on a new instance.
	''' </summary>
	Public Property BookProductCode() As Integer

		Get

			If Not Me.IsAffected Then
				' A result of 0 is ambiguous: a stored 0, a null column on a new instance and an
				' instance never loaded all look the same.
				Return m_BookProductCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BookProductCode") Then
				
					Throw New ExpressionFoundException("BookProductCode")
					
				End If

				' The value is stored without reference to any other property, so related codes
				' are not updated.
				m_BookProductCode = Value
				DirtyFields.Item("BookProductCode") = "BookProductCode"

				AssignmentParams.Item("@param_BookProductCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' OldCode is kept as a String exactly as stored.
	''' </summary>
	Public Property OldCode() As String

		Get

			If Not Me.IsAffected Then
				' Case and surrounding spaces come back exactly as loaded or set.
				Return m_OldCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_OldCode") Then
				
					Throw New ExpressionFoundException("OldCode")
					
				End If

				' Setting OldCode does not touch ProductCode or AlternateProductCode.
				m_OldCode = Value
				DirtyFields.Item("OldCode") = "OldCode"

				AssignmentParams.Item("@param_OldCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProtectedProducts is a Boolean. A null column leaves False, which reads the same as a stored
	''' false.
	''' </summary>
	Public Property ProtectedProducts() As Boolean

		Get

			If Not Me.IsAffected Then
				Return m_ProtectedProducts
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			' A Boolean parameter cannot carry a null, so this setter cannot queue a database null
			' for the column.
			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProtectedProducts") Then
				
					Throw New ExpressionFoundException("ProtectedProducts")
					
				End If

				m_ProtectedProducts = Value
				DirtyFields.Item("ProtectedProducts") = "ProtectedProducts"

				' False is queued like any other value; setting False on a row that already holds
				' false still marks the column dirty.
				AssignmentParams.Item("@param_ProtectedProducts") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductFullName is a String column, separate from ProductName. Setting one does not change
	''' the other.
	''' </summary>
	Public Property ProductFullName() As String

		Get

			If Not Me.IsAffected Then
				' Nothing derives this value from ProductName, so the two can disagree when only
				' one is set.
				Return m_ProductFullName
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductFullName") Then
				
					Throw New ExpressionFoundException("ProductFullName")
					
				End If

				' No length limit is checked here; the text is stored and queued whatever its
				' size.
				m_ProductFullName = Value
				DirtyFields.Item("ProductFullName") = "ProductFullName"

				AssignmentParams.Item("@param_ProductFullName") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' UnitOfMeasure is an Integer, while UnitDescription is text. Each is tracked on its own in
	''' DirtyFields.
	''' </summary>
	Public Property UnitOfMeasure() As Integer

		Get

			If Not Me.IsAffected Then
				' Only the Integer code is returned; UnitDescription has to be read separately for
				' any text.
				Return m_UnitOfMeasure
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_UnitOfMeasure") Then
				
					Throw New ExpressionFoundException("UnitOfMeasure")
					
				End If

				' Changing the code does not update UnitDescription, so the two can describe
				' different units unless both are set.
				m_UnitOfMeasure = Value
				DirtyFields.Item("UnitOfMeasure") = "UnitOfMeasure"

				AssignmentParams.Item("@param_UnitOfMeasure") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' UnitDescription is a String. A null column reads Nothing.
	''' </summary>
	Public Property UnitDescription() As String

		Get

			If Not Me.IsAffected Then
				Return m_UnitDescription
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_UnitDescription") Then
				
					Throw New ExpressionFoundException("UnitDescription")
					
				End If

				' Any text is accepted, the empty string included, and it is queued as given.
				m_UnitDescription = Value
				DirtyFields.Item("UnitDescription") = "UnitDescription"

				AssignmentParams.Item("@param_UnitDescription") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BulkDescription is a String column. It is loaded only when the column is not null.
	''' </summary>
	Public Property BulkDescription() As String

		Get

			If Not Me.IsAffected Then
				' Values are returned exactly as loaded, so a column holding only spaces comes
				' back as spaces, not as Nothing.
				Return m_BulkDescription
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BulkDescription") Then
				
					Throw New ExpressionFoundException("BulkDescription")
					
				End If

				' BulkDescription is independent of UnitDescription; changing one leaves the
				' other's tracking entries alone.
				m_BulkDescription = Value
				DirtyFields.Item("BulkDescription") = "BulkDescription"

				AssignmentParams.Item("@param_BulkDescription") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BarCodeDescription is a String, independent of BarCodeDesign and DonotPrintBarcode.
	''' </summary>
	Public Property BarCodeDescription() As String

		Get

			If Not Me.IsAffected Then
				' Reading this property has no effect on the barcode-related flags such as
				' DonotPrintBarcode.
				Return m_BarCodeDescription
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BarCodeDescription") Then
				
					Throw New ExpressionFoundException("BarCodeDescription")
					
				End If

				' The text is stored without any check against a barcode format.
				m_BarCodeDescription = Value
				DirtyFields.Item("BarCodeDescription") = "BarCodeDescription"

				AssignmentParams.Item("@param_BarCodeDescription") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PackageInformation is text. LpPackageInformation is a separate column with its own property.
	''' </summary>
	Public Property PackageInformation() As String

		Get

			If Not Me.IsAffected Then
				' PackageInformation and LpPackageInformation come from different columns and are
				' never copied into each other here.
				Return m_PackageInformation
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PackageInformation") Then
				
					Throw New ExpressionFoundException("PackageInformation")
					
				End If

				' The whole text is replaced on each set; no part of the old value is kept.
				m_PackageInformation = Value
				DirtyFields.Item("PackageInformation") = "PackageInformation"

				AssignmentParams.Item("@param_PackageInformation") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PackageId is an Integer. It reads 0 until loaded or set.
	''' </summary>
	Public Property PackageId() As Integer

		Get

			If Not Me.IsAffected Then
				' PackageId is numeric while PackageInformation is text; each is read and set
				' through its own property.
				Return m_PackageId
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PackageId") Then
				
					Throw New ExpressionFoundException("PackageId")
					
				End If

				' Zero is a valid value to set and is queued, even though it is also the default
				' on a new instance.
				m_PackageId = Value
				DirtyFields.Item("PackageId") = "PackageId"

				AssignmentParams.Item("@param_PackageId") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Weight is a Double, so fractional values such as 0.25 are kept.
	''' </summary>
	Public Property Weight() As Double

		Get

			If Not Me.IsAffected Then
				' The value is returned unrounded, so a Weight loaded from a decimal column may
				' show a long tail of digits when printed with full precision.
				Return m_Weight
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Weight") Then
				
					Throw New ExpressionFoundException("Weight")
					
				End If

				' Double.NaN and infinities are accepted as they are; nothing here checks for them
				' before queuing.
				m_Weight = Value
				DirtyFields.Item("Weight") = "Weight"

				AssignmentParams.Item("@param_Weight") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AllowFractions is a Boolean. A null column leaves False.
	''' </summary>
	Public Property AllowFractions() As Boolean

		Get

			If Not Me.IsAffected Then
				' False is returned both when the column holds false and when it was null on a new
				' instance.
				Return m_AllowFractions
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AllowFractions") Then
				
					Throw New ExpressionFoundException("AllowFractions")
					
				End If

				' Setting True here does not change how Weight or the stock quantities are stored;
				' all of them stay Doubles.
				m_AllowFractions = Value
				DirtyFields.Item("AllowFractions") = "AllowFractions"

				AssignmentParams.Item("@param_AllowFractions") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MinimumStockLevel is a Double. It is not tied to MaximumStockLevel here; nothing stops the
	''' minimum from exceeding the maximum.
	''' </summary>
	Public Property MinimumStockLevel() As Double

		Get

			If Not Me.IsAffected Then
				' A Double, so fractional minimums such as 2.5 are kept.
				Return m_MinimumStockLevel
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MinimumStockLevel") Then
				
					Throw New ExpressionFoundException("MinimumStockLevel")
					
				End If

				' With no cross-check, setting MinimumStockLevel to 10 and MaximumStockLevel to 5
				' is accepted and both values are queued.
				m_MinimumStockLevel = Value
				DirtyFields.Item("MinimumStockLevel") = "MinimumStockLevel"

				AssignmentParams.Item("@param_MinimumStockLevel") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MaximumStockLevel is a Double with no range check in its setter.
	''' </summary>
	Public Property MaximumStockLevel() As Double

		Get

			If Not Me.IsAffected Then
				' The maximum is returned as it stands; ComputedMaxStock is a separate column and
				' is not consulted.
				Return m_MaximumStockLevel
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MaximumStockLevel") Then
				
					Throw New ExpressionFoundException("MaximumStockLevel")
					
				End If

				' Negative values and zero are both accepted here.
				m_MaximumStockLevel = Value
				DirtyFields.Item("MaximumStockLevel") = "MaximumStockLevel"

				AssignmentParams.Item("@param_MaximumStockLevel") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ReorderLevel is a Double. Its setter accepts any value, negative ones included.
	''' </summary>
	Public Property ReorderLevel() As Double

		Get

			If Not Me.IsAffected Then
				' ReorderLevel reads 0 on a new instance whose column was null, the same as a
				' stored level of zero.
				Return m_ReorderLevel
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ReorderLevel") Then
				
					Throw New ExpressionFoundException("ReorderLevel")
					
				End If

				' Setting ReorderLevel does not recompute RopRatio or any stock level.
				m_ReorderLevel = Value
				DirtyFields.Item("ReorderLevel") = "ReorderLevel"

				AssignmentParams.Item("@param_ReorderLevel") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MinMaxRatio is a Double stored as given. This class does no arithmetic with it.
	''' </summary>
	Public Property MinMaxRatio() As Double

		Get

			If Not Me.IsAffected Then
				' The ratio comes back exactly as loaded or set; nothing is derived from the
				' minimum and maximum levels.
				Return m_MinMaxRatio
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MinMaxRatio") Then
				
					Throw New ExpressionFoundException("MinMaxRatio")
					
				End If

				' Zero is accepted, so code that divides by this ratio must guard against it
				' itself.
				m_MinMaxRatio = Value
				DirtyFields.Item("MinMaxRatio") = "MinMaxRatio"

				AssignmentParams.Item("@param_MinMaxRatio") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AutoMinMaxRatio is a separate Double from MinMaxRatio. Setting one leaves the other
	''' unchanged.
	''' </summary>
	Public Property AutoMinMaxRatio() As Double

		Get

			If Not Me.IsAffected Then
				' This value is not derived from MinMaxRatio or the stock levels; it holds
				' whatever was loaded or set.
				Return m_AutoMinMaxRatio
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AutoMinMaxRatio") Then
				
					Throw New ExpressionFoundException("AutoMinMaxRatio")
					
				End If

				' Setting this does not switch off or alter MinMaxRatio; both can be queued in the
				' same save.
				m_AutoMinMaxRatio = Value
				DirtyFields.Item("AutoMinMaxRatio") = "AutoMinMaxRatio"

				AssignmentParams.Item("@param_AutoMinMaxRatio") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ScheduleCode is an Integer. ScheduleTypeCode is another column with its own property.
	''' </summary>
	Public Property ScheduleCode() As Integer

		Get

			If Not Me.IsAffected Then
				' ScheduleCode and ScheduleTypeCode are read independently; neither getter looks
				' at the other.
				Return m_ScheduleCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ScheduleCode") Then
				
					Throw New ExpressionFoundException("ScheduleCode")
					
				End If

				' Any Integer is accepted; nothing checks the code against a list.
				m_ScheduleCode = Value
				DirtyFields.Item("ScheduleCode") = "ScheduleCode"

				AssignmentParams.Item("@param_ScheduleCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' RopRatio is a Double and is not derived from ReorderLevel in this class.
	''' </summary>
	Public Property RopRatio() As Double

		Get

			If Not Me.IsAffected Then
				' RopRatio is returned unchanged; ReorderLevel is not multiplied or divided by it
				' here.
				Return m_RopRatio
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_RopRatio") Then
				
					Throw New ExpressionFoundException("RopRatio")
					
				End If

				' Negative ratios are accepted as they are.
				m_RopRatio = Value
				DirtyFields.Item("RopRatio") = "RopRatio"

				AssignmentParams.Item("@param_RopRatio") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MRP is a Double. Nothing here relates it to SalePrice or PurchasePrice.
	''' </summary>
	Public Property MRP() As Double

		Get

			If Not Me.IsAffected Then
				' MRP reads 0 on a new instance whose column was null.
				Return m_MRP
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MRP") Then
				
					Throw New ExpressionFoundException("MRP")
					
				End If

				' No check keeps SalePrice at or below MRP; the two are stored independently.
				m_MRP = Value
				DirtyFields.Item("MRP") = "MRP"

				AssignmentParams.Item("@param_MRP") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PurchasePrice is a Double with no lower bound in its setter.
	''' </summary>
	Public Property PurchasePrice() As Double

		Get

			If Not Me.IsAffected Then
				' The price is returned as a Double, so values loaded from a money or decimal
				' column carry the binary rounding described at the loader.
				Return m_PurchasePrice
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
				
					Throw New ExpressionFoundException("PurchasePrice")
					
				End If

				' Negative prices are accepted and queued as given.
				m_PurchasePrice = Value
				DirtyFields.Item("PurchasePrice") = "PurchasePrice"

				AssignmentParams.Item("@param_PurchasePrice") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PurchaseUnit is a Double, so fractional unit counts are accepted.
	''' </summary>
	Public Property PurchaseUnit() As Double

		Get

			If Not Me.IsAffected Then
				' PurchaseUnit is not linked to SaleUnit or OrderUnit here.
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
				
					Throw New ExpressionFoundException("PurchaseUnit")
					
				End If

				' Zero is accepted, so any division by PurchaseUnit elsewhere must guard against
				' it.
				m_PurchaseUnit = Value
				DirtyFields.Item("PurchaseUnit") = "PurchaseUnit"

				AssignmentParams.Item("@param_PurchaseUnit") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PurchaseTaxCode is an Integer, separate from SalesTaxCode.
	''' </summary>
	Public Property PurchaseTaxCode() As Integer

		Get

			If Not Me.IsAffected Then
				' The code is returned as an Integer; TaxId, SalesTaxCode and this value are
				' unrelated within this class.
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
				
					Throw New ExpressionFoundException("PurchaseTaxCode")
					
				End If

				' Any Integer is stored; nothing checks that the code names an existing tax.
				m_PurchaseTaxCode = Value
				DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"

				AssignmentParams.Item("@param_PurchaseTaxCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AllowDirectInward is a Boolean. A null column leaves False.
	''' </summary>
	Public Property AllowDirectInward() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null, just as for a stored
				' false.
				Return m_AllowDirectInward
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AllowDirectInward") Then
				
					Throw New ExpressionFoundException("AllowDirectInward")
					
				End If

				' The flag is stored without affecting StockReceived or TotalStock.
				m_AllowDirectInward = Value
				DirtyFields.Item("AllowDirectInward") = "AllowDirectInward"

				AssignmentParams.Item("@param_AllowDirectInward") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SalePrice is a Double. It is stored as given and not recomputed from Markup or MarkDown
	''' here.
	''' </summary>
	Public Property SalePrice() As Double

		Get

			If Not Me.IsAffected Then
				' SalePrice is returned as stored; Markup, MarkDown and MRP play no part in the
				' result.
				Return m_SalePrice
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SalePrice") Then
				
					Throw New ExpressionFoundException("SalePrice")
					
				End If

				' Setting SalePrice to 0 is accepted and queued; AcceptZeroRate is not consulted
				' here.
				m_SalePrice = Value
				DirtyFields.Item("SalePrice") = "SalePrice"

				AssignmentParams.Item("@param_SalePrice") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SaleUnit is a Double, kept apart from PurchaseUnit.
	''' </summary>
	Public Property SaleUnit() As Double

		Get

			If Not Me.IsAffected Then
				' SaleUnit is a Double, so fractional units such as 0.5 are kept.
				Return m_SaleUnit
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SaleUnit") Then
				
					Throw New ExpressionFoundException("SaleUnit")
					
				End If

				' Setting SaleUnit leaves PurchaseUnit and OrderUnit unchanged.
				m_SaleUnit = Value
				DirtyFields.Item("SaleUnit") = "SaleUnit"

				AssignmentParams.Item("@param_SaleUnit") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SalesTaxCode is an Integer. It reads 0 when null on a new instance.
	''' </summary>
	Public Property SalesTaxCode() As Integer

		Get

			If Not Me.IsAffected Then
				' A result of 0 can mean a stored code 0 or a null column on a new instance.
				Return m_SalesTaxCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
				
					Throw New ExpressionFoundException("SalesTaxCode")
					
				End If

				' The code is stored without reference to PurchaseTaxCode or TaxId.
				m_SalesTaxCode = Value
				DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"

				AssignmentParams.Item("@param_SalesTaxCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' StockReceived is a Double. This class does not add it into TotalStock.
	''' </summary>
	Public Property StockReceived() As Double

		Get

			If Not Me.IsAffected Then
				' StockReceived is returned unchanged; nothing is added to or taken from
				' TotalStock when it is read.
				Return m_StockReceived
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_StockReceived") Then
				
					Throw New ExpressionFoundException("StockReceived")
					
				End If

				' Negative receipts are accepted as they are.
				m_StockReceived = Value
				DirtyFields.Item("StockReceived") = "StockReceived"

				AssignmentParams.Item("@param_StockReceived") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TotalStock is a Double. Negative values are accepted by the setter whatever
	''' AllowNegativeStock holds.
	''' </summary>
	Public Property TotalStock() As Double

		Get

			If Not Me.IsAffected Then
				' TotalStock is returned as stored; StockReceived is not added in here.
				Return m_TotalStock
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TotalStock") Then
				
					Throw New ExpressionFoundException("TotalStock")
					
				End If

				' No arithmetic is done with the old value; the new value replaces it outright and
				' is queued in full.
				m_TotalStock = Value
				DirtyFields.Item("TotalStock") = "TotalStock"

				AssignmentParams.Item("@param_TotalStock") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' StockType is the only Short property. Values set through it must fit -32,768 to 32,767,
	''' because the parameter type enforces that range at the call site.
	''' </summary>
	Public Property StockType() As Short

		Get

			If Not Me.IsAffected Then
				' The value returned is a Short, so arithmetic on it in a caller may need widening
				' to avoid overflow past 32,767.
				Return m_StockType
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Short)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_StockType") Then
				
					Throw New ExpressionFoundException("StockType")
					
				End If

				' The Short parameter means a value such as 40,000 fails at the call site before
				' this setter runs.
				m_StockType = Value
				DirtyFields.Item("StockType") = "StockType"

				AssignmentParams.Item("@param_StockType") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' StockCheckDate is a DateTime. A null column leaves DateTime.MinValue on a new instance.
	''' </summary>
	Public Property StockCheckDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' A result equal to DateTime.MinValue means either a null column on a new instance
				' or no load at all.
				Return m_StockCheckDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_StockCheckDate") Then
				
					Throw New ExpressionFoundException("StockCheckDate")
					
				End If

				' DateTime.MinValue can be set explicitly and is queued like any other date; no
				' range check runs against the column type.
				m_StockCheckDate = Value
				DirtyFields.Item("StockCheckDate") = "StockCheckDate"

				AssignmentParams.Item("@param_StockCheckDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' StockAdjustmentDate is a DateTime with the same null behaviour as StockCheckDate.
	''' </summary>
	Public Property StockAdjustmentDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' Reading this does not compare it with StockCheckDate; the two dates are
				' independent.
				Return m_StockAdjustmentDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_StockAdjustmentDate") Then
				
					Throw New ExpressionFoundException("StockAdjustmentDate")
					
				End If

				' The DateTime is stored with its time part, so a value set from DateTime.Now
				' keeps hours and seconds.
				m_StockAdjustmentDate = Value
				DirtyFields.Item("StockAdjustmentDate") = "StockAdjustmentDate"

				AssignmentParams.Item("@param_StockAdjustmentDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Remarks is a String column. ProductRemark is an unrelated Integer column.
	''' </summary>
	Public Property Remarks() As String

		Get

			If Not Me.IsAffected Then
				' Remarks is returned as loaded; nothing combines it with ProductRemark.
				Return m_Remarks
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Remarks") Then
				
					Throw New ExpressionFoundException("Remarks")
					
				End If

				' Any text, including line breaks, is accepted and queued unchanged.
				m_Remarks = Value
				DirtyFields.Item("Remarks") = "Remarks"

				AssignmentParams.Item("@param_Remarks") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CostCentre is an Integer. It reads 0 when unset.
	''' </summary>
	Public Property CostCentre() As Integer

		Get

			If Not Me.IsAffected Then
				' A cost centre of 0 is indistinguishable from an unset one.
				Return m_CostCentre
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CostCentre") Then
				
					Throw New ExpressionFoundException("CostCentre")
					
				End If

				' The value is stored without a check that the cost centre exists.
				m_CostCentre = Value
				DirtyFields.Item("CostCentre") = "CostCentre"

				AssignmentParams.Item("@param_CostCentre") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductType is an Integer, separate from ProductTypeForProduction.
	''' </summary>
	Public Property ProductType() As Integer

		Get

			If Not Me.IsAffected Then
				' ProductType is returned as stored; ProductTypeForProduction is not consulted.
				Return m_ProductType
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductType") Then
				
					Throw New ExpressionFoundException("ProductType")
					
				End If

				' Setting ProductType does not change ProductTypeForProduction or any tax field.
				m_ProductType = Value
				DirtyFields.Item("ProductType") = "ProductType"

				AssignmentParams.Item("@param_ProductType") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TaxAmount is a Double stored as given. It is not summed into TotalTax here.
	''' </summary>
	Public Property TaxAmount() As Double

		Get

			If Not Me.IsAffected Then
				' TaxAmount is returned as stored; TotalTax is not derived from it here.
				Return m_TaxAmount
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TaxAmount") Then
				
					Throw New ExpressionFoundException("TaxAmount")
					
				End If

				' Setting TaxAmount does not recompute TotalTax or TotalAmount, so callers must
				' set those themselves if they should change together.
				m_TaxAmount = Value
				DirtyFields.Item("TaxAmount") = "TaxAmount"

				AssignmentParams.Item("@param_TaxAmount") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TaxId is an Integer column with no link to PurchaseTaxCode or SalesTaxCode in this class.
	''' </summary>
	Public Property TaxId() As Integer

		Get

			If Not Me.IsAffected Then
				' TaxId reads 0 on a new instance whose column was null.
				Return m_TaxId
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TaxId") Then
				
					Throw New ExpressionFoundException("TaxId")
					
				End If

				' Any Integer is stored; the value is not matched against PurchaseTaxCode or
				' SalesTaxCode.
				m_TaxId = Value
				DirtyFields.Item("TaxId") = "TaxId"

				AssignmentParams.Item("@param_TaxId") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ResaleTaxApplicable is a Boolean. A null column leaves False.
	''' </summary>
	Public Property ResaleTaxApplicable() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False both for a stored false and for a null column on a new instance.
				Return m_ResaleTaxApplicable
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ResaleTaxApplicable") Then
				
					Throw New ExpressionFoundException("ResaleTaxApplicable")
					
				End If

				' The flag is stored on its own; no tax amount is recomputed when it changes.
				m_ResaleTaxApplicable = Value
				DirtyFields.Item("ResaleTaxApplicable") = "ResaleTaxApplicable"

				AssignmentParams.Item("@param_ResaleTaxApplicable") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CstOtherTax is held as a String, not a number, so arithmetic on it needs an explicit
	''' conversion.
	''' </summary>
	Public Property CstOtherTax() As String

		Get

			If Not Me.IsAffected Then
				' The text is returned as stored; a numeric-looking value still arrives as a
				' String.
				Return m_CstOtherTax
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CstOtherTax") Then
				
					Throw New ExpressionFoundException("CstOtherTax")
					
				End If

				' Because the type is String, text such as "4%" is accepted here; no numeric
				' format is enforced.
				m_CstOtherTax = Value
				DirtyFields.Item("CstOtherTax") = "CstOtherTax"

				AssignmentParams.Item("@param_CstOtherTax") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TotalTax is a Double and is not recalculated when TaxAmount changes.
	''' </summary>
	Public Property TotalTax() As Double

		Get

			If Not Me.IsAffected Then
				' TotalTax is returned as stored; TaxAmount and CstOtherTax are not summed into
				' it.
				Return m_TotalTax
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TotalTax") Then
				
					Throw New ExpressionFoundException("TotalTax")
					
				End If

				' Any Double is accepted, so a total below TaxAmount is stored without complaint.
				m_TotalTax = Value
				DirtyFields.Item("TotalTax") = "TotalTax"

				AssignmentParams.Item("@param_TotalTax") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ItemCost is a Double with no range check.
	''' </summary>
	Public Property ItemCost() As Double

		Get

			If Not Me.IsAffected Then
				' ItemCost is returned as stored; PurchasePrice and the tax fields are not
				' combined into it.
				Return m_ItemCost
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ItemCost") Then
				
					Throw New ExpressionFoundException("ItemCost")
					
				End If

				' Negative and zero costs are both accepted.
				m_ItemCost = Value
				DirtyFields.Item("ItemCost") = "ItemCost"

				AssignmentParams.Item("@param_ItemCost") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ExpiryDate is a DateTime. On a new instance a null column reads DateTime.MinValue, not
	''' Nothing.
	''' </summary>
	Public Property ExpiryDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' DateTime.MinValue here means no expiry was loaded or set, since the field cannot
				' hold Nothing.
				Return m_ExpiryDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
				
					Throw New ExpressionFoundException("ExpiryDate")
					
				End If

				' A date in the past is accepted; nothing compares ExpiryDate with the current
				' date.
				m_ExpiryDate = Value
				DirtyFields.Item("ExpiryDate") = "ExpiryDate"

				AssignmentParams.Item("@param_ExpiryDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BatchDescription is a String. A null column reads Nothing.
	''' </summary>
	Public Property BatchDescription() As String

		Get

			If Not Me.IsAffected Then
				' BatchDescription is returned as loaded; BatchAndExpiryCompulsory is not checked
				' against it.
				Return m_BatchDescription
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BatchDescription") Then
				
					Throw New ExpressionFoundException("BatchDescription")
					
				End If

				' An empty batch text is accepted even when BatchAndExpiryCompulsory is true.
				m_BatchDescription = Value
				DirtyFields.Item("BatchDescription") = "BatchDescription"

				AssignmentParams.Item("@param_BatchDescription") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' FreeScheme is a Boolean, separate from FreeSchemeBasedon and FreeType.
	''' </summary>
	Public Property FreeScheme() As Boolean

		Get

			If Not Me.IsAffected Then
				' FreeScheme is returned on its own; FreeType and FreeSchemeBasedon are not
				' consulted.
				Return m_FreeScheme
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_FreeScheme") Then
				
					Throw New ExpressionFoundException("FreeScheme")
					
				End If

				' Turning FreeScheme off does not clear FreeQuantity or FreeType.
				m_FreeScheme = Value
				DirtyFields.Item("FreeScheme") = "FreeScheme"

				AssignmentParams.Item("@param_FreeScheme") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CashDiscountEligibility is a Boolean. A null column leaves False.
	''' </summary>
	Public Property CashDiscountEligibility() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_CashDiscountEligibility
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CashDiscountEligibility") Then
				
					Throw New ExpressionFoundException("CashDiscountEligibility")
					
				End If

				' The flag is stored without affecting any discount value.
				m_CashDiscountEligibility = Value
				DirtyFields.Item("CashDiscountEligibility") = "CashDiscountEligibility"

				AssignmentParams.Item("@param_CashDiscountEligibility") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DiscountPerAllowInBill is a Double. Nothing here limits it relative to Discount.
	''' </summary>
	Public Property DiscountPerAllowInBill() As Double

		Get

			If Not Me.IsAffected Then
				' The value is returned as stored; it is not checked against Discount.
				Return m_DiscountPerAllowInBill
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DiscountPerAllowInBill") Then
				
					Throw New ExpressionFoundException("DiscountPerAllowInBill")
					
				End If

				' Values above 100 or below 0 are accepted as they are.
				m_DiscountPerAllowInBill = Value
				DirtyFields.Item("DiscountPerAllowInBill") = "DiscountPerAllowInBill"

				AssignmentParams.Item("@param_DiscountPerAllowInBill") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Discount is a Double stored as given.
	''' </summary>
	Public Property Discount() As Double

		Get

			If Not Me.IsAffected Then
				' Discount reads 0 on a new instance whose column was null.
				Return m_Discount
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Discount") Then
				
					Throw New ExpressionFoundException("Discount")
					
				End If

				' Setting Discount does not update DiscountValue or DefaultDiscountPercentage.
				m_Discount = Value
				DirtyFields.Item("Discount") = "Discount"

				AssignmentParams.Item("@param_Discount") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TotalAmount is a Double and is not derived from other fields in this class.
	''' </summary>
	Public Property TotalAmount() As Double

		Get

			If Not Me.IsAffected Then
				' TotalAmount is returned as stored; no total is computed from price, tax or
				' discount.
				Return m_TotalAmount
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TotalAmount") Then
				
					Throw New ExpressionFoundException("TotalAmount")
					
				End If

				' Any Double is accepted, so a total that does not match the other amounts is
				' stored as given.
				m_TotalAmount = Value
				DirtyFields.Item("TotalAmount") = "TotalAmount"

				AssignmentParams.Item("@param_TotalAmount") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' StandardMargin is a Double, separate from Margin and ExpectedMargin.
	''' </summary>
	Public Property StandardMargin() As Double

		Get

			If Not Me.IsAffected Then
				' StandardMargin is returned on its own; Margin and ExpectedMargin are separate
				' columns.
				Return m_StandardMargin
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_StandardMargin") Then
				
					Throw New ExpressionFoundException("StandardMargin")
					
				End If

				' Negative margins are accepted as they are.
				m_StandardMargin = Value
				DirtyFields.Item("StandardMargin") = "StandardMargin"

				AssignmentParams.Item("@param_StandardMargin") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Margin is a Double. Setting it does not update MarginId.
	''' </summary>
	Public Property Margin() As Double

		Get

			If Not Me.IsAffected Then
				' Margin is returned as stored; SalePrice and ItemCost are not used to derive it.
				Return m_Margin
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Margin") Then
				
					Throw New ExpressionFoundException("Margin")
					
				End If

				' Setting Margin does not recompute SalePrice.
				m_Margin = Value
				DirtyFields.Item("Margin") = "Margin"

				AssignmentParams.Item("@param_Margin") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MarginId is an Integer. It reads 0 when unset.
	''' </summary>
	Public Property MarginId() As Integer

		Get

			If Not Me.IsAffected Then
				' MarginId reads 0 when unset, the same as a stored identifier of 0.
				Return m_MarginId
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MarginId") Then
				
					Throw New ExpressionFoundException("MarginId")
					
				End If

				' Any Integer is stored; nothing checks it against Margin.
				m_MarginId = Value
				DirtyFields.Item("MarginId") = "MarginId"

				AssignmentParams.Item("@param_MarginId") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ExpectedMargin is a Double with no link to Margin here.
	''' </summary>
	Public Property ExpectedMargin() As Double

		Get

			If Not Me.IsAffected Then
				' ExpectedMargin is returned as stored, not derived from StandardMargin.
				Return m_ExpectedMargin
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ExpectedMargin") Then
				
					Throw New ExpressionFoundException("ExpectedMargin")
					
				End If

				' Negative values are accepted as they are.
				m_ExpectedMargin = Value
				DirtyFields.Item("ExpectedMargin") = "ExpectedMargin"

				AssignmentParams.Item("@param_ExpectedMargin") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SurchargeBeforeTax is a Double, tracked apart from SurchargeAfterTax.
	''' </summary>
	Public Property SurchargeBeforeTax() As Double

		Get

			If Not Me.IsAffected Then
				' The surcharge is returned as stored; it is not applied to any price here.
				Return m_SurchargeBeforeTax
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
				
					Throw New ExpressionFoundException("SurchargeBeforeTax")
					
				End If

				' Setting SurchargeBeforeTax leaves SurchargeAfterTax and the tax fields
				' unchanged.
				m_SurchargeBeforeTax = Value
				DirtyFields.Item("SurchargeBeforeTax") = "SurchargeBeforeTax"

				AssignmentParams.Item("@param_SurchargeBeforeTax") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SurchargeAfterTax is a Double with no range check.
	''' </summary>
	Public Property SurchargeAfterTax() As Double

		Get

			If Not Me.IsAffected Then
				' SurchargeAfterTax reads 0 on a new instance whose column was null.
				Return m_SurchargeAfterTax
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
				
					Throw New ExpressionFoundException("SurchargeAfterTax")
					
				End If

				' Any Double is accepted, negative amounts included.
				m_SurchargeAfterTax = Value
				DirtyFields.Item("SurchargeAfterTax") = "SurchargeAfterTax"

				AssignmentParams.Item("@param_SurchargeAfterTax") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TempOrderNo is an Integer. It reads 0 when the column is null.
	''' </summary>
	Public Property TempOrderNo() As Integer

		Get

			If Not Me.IsAffected Then
				' TempOrderNo is returned as stored; TempOrderDate is a separate column.
				Return m_TempOrderNo
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TempOrderNo") Then
				
					Throw New ExpressionFoundException("TempOrderNo")
					
				End If

				' An order number of 0 is accepted and queued, although it matches the default.
				m_TempOrderNo = Value
				DirtyFields.Item("TempOrderNo") = "TempOrderNo"

				AssignmentParams.Item("@param_TempOrderNo") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TempOrderDate is a DateTime that defaults to DateTime.MinValue when the column is null.
	''' </summary>
	Public Property TempOrderDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' DateTime.MinValue here means no order date was loaded or set.
				Return m_TempOrderDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TempOrderDate") Then
				
					Throw New ExpressionFoundException("TempOrderDate")
					
				End If

				' Setting TempOrderDate does not touch OrderDate, which is a different column.
				m_TempOrderDate = Value
				DirtyFields.Item("TempOrderDate") = "TempOrderDate"

				AssignmentParams.Item("@param_TempOrderDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' OrderUnit is a Double, so fractional units are kept.
	''' </summary>
	Public Property OrderUnit() As Double

		Get

			If Not Me.IsAffected Then
				' OrderUnit is returned as a Double; PurchaseUnit and SaleUnit are separate.
				Return m_OrderUnit
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_OrderUnit") Then
				
					Throw New ExpressionFoundException("OrderUnit")
					
				End If

				' Zero is accepted, so a caller dividing a quantity by OrderUnit must guard
				' against it.
				m_OrderUnit = Value
				DirtyFields.Item("OrderUnit") = "OrderUnit"

				AssignmentParams.Item("@param_OrderUnit") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' OrderQuantity is a Double. It is not derived from CalculateOrderQty here.
	''' </summary>
	Public Property OrderQuantity() As Double

		Get

			If Not Me.IsAffected Then
				' OrderQuantity is returned as stored; CalculateOrderQty is not consulted.
				Return m_OrderQuantity
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_OrderQuantity") Then
				
					Throw New ExpressionFoundException("OrderQuantity")
					
				End If

				' Setting OrderQuantity does not change MarkForOrder.
				m_OrderQuantity = Value
				DirtyFields.Item("OrderQuantity") = "OrderQuantity"

				AssignmentParams.Item("@param_OrderQuantity") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MarkForOrder is a Boolean. A null column leaves False.
	''' </summary>
	Public Property MarkForOrder() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance, the same as unmarked.
				Return m_MarkForOrder
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MarkForOrder") Then
				
					Throw New ExpressionFoundException("MarkForOrder")
					
				End If

				' Marking a product does not create or alter any order fields.
				m_MarkForOrder = Value
				DirtyFields.Item("MarkForOrder") = "MarkForOrder"

				AssignmentParams.Item("@param_MarkForOrder") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' OrderAllId is an Integer, separate from AllId.
	''' </summary>
	Public Property OrderAllId() As Integer

		Get

			If Not Me.IsAffected Then
				' OrderAllId and AllId are read independently; neither getter looks at the other.
				Return m_OrderAllId
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_OrderAllId") Then
				
					Throw New ExpressionFoundException("OrderAllId")
					
				End If

				' Any Integer is stored without a check that it refers to an existing record.
				m_OrderAllId = Value
				DirtyFields.Item("OrderAllId") = "OrderAllId"

				AssignmentParams.Item("@param_OrderAllId") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CalculateOrderQty is a Double, stored as given.
	''' </summary>
	Public Property CalculateOrderQty() As Double

		Get

			If Not Me.IsAffected Then
				' The value comes back as loaded or set; this class never calculates it.
				Return m_CalculateOrderQty
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CalculateOrderQty") Then
				
					Throw New ExpressionFoundException("CalculateOrderQty")
					
				End If

				' Fractional quantities are accepted here even when AllowFractions is false.
				m_CalculateOrderQty = Value
				DirtyFields.Item("CalculateOrderQty") = "CalculateOrderQty"

				AssignmentParams.Item("@param_CalculateOrderQty") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SubLocation is a String. A null column reads Nothing.
	''' </summary>
	Public Property SubLocation() As String

		Get

			If Not Me.IsAffected Then
				' SubLocation is returned as loaded, untrimmed.
				Return m_SubLocation
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SubLocation") Then
				
					Throw New ExpressionFoundException("SubLocation")
					
				End If

				' Any text is accepted, the empty string included.
				m_SubLocation = Value
				DirtyFields.Item("SubLocation") = "SubLocation"

				AssignmentParams.Item("@param_SubLocation") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CategoryCode is a String, while FlexCategoryCode is an Integer.
	''' </summary>
	Public Property CategoryCode() As String

		Get

			If Not Me.IsAffected Then
				' CategoryCode is text, so "01" and "1" are different values here.
				Return m_CategoryCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CategoryCode") Then
				
					Throw New ExpressionFoundException("CategoryCode")
					
				End If

				' Setting CategoryCode does not update SubCategory or FlexCategoryCode.
				m_CategoryCode = Value
				DirtyFields.Item("CategoryCode") = "CategoryCode"

				AssignmentParams.Item("@param_CategoryCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SubCategory is a String column.
	''' </summary>
	Public Property SubCategory() As String

		Get

			If Not Me.IsAffected Then
				' SubCategory is returned on its own; no check ties it to CategoryCode.
				Return m_SubCategory
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SubCategory") Then
				
					Throw New ExpressionFoundException("SubCategory")
					
				End If

				' A sub-category can be stored without any category being set.
				m_SubCategory = Value
				DirtyFields.Item("SubCategory") = "SubCategory"

				AssignmentParams.Item("@param_SubCategory") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' FlexCategoryCode is an Integer. It reads 0 when unset.
	''' </summary>
	Public Property FlexCategoryCode() As Integer

		Get

			If Not Me.IsAffected Then
				' FlexCategoryCode reads 0 when unset, the same as a stored code 0.
				Return m_FlexCategoryCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_FlexCategoryCode") Then
				
					Throw New ExpressionFoundException("FlexCategoryCode")
					
				End If

				' Any Integer is stored; it is not compared with CategoryCode.
				m_FlexCategoryCode = Value
				DirtyFields.Item("FlexCategoryCode") = "FlexCategoryCode"

				AssignmentParams.Item("@param_FlexCategoryCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ABCSaleQty is a Double, kept apart from ABCSaleValue.
	''' </summary>
	Public Property ABCSaleQty() As Double

		Get

			If Not Me.IsAffected Then
				' ABCSaleQty is returned as stored; this class does no ranking with it.
				Return m_ABCSaleQty
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ABCSaleQty") Then
				
					Throw New ExpressionFoundException("ABCSaleQty")
					
				End If

				' Negative quantities are accepted as they are.
				m_ABCSaleQty = Value
				DirtyFields.Item("ABCSaleQty") = "ABCSaleQty"

				AssignmentParams.Item("@param_ABCSaleQty") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ABCSaleValue is a Double with no range check.
	''' </summary>
	Public Property ABCSaleValue() As Double

		Get

			If Not Me.IsAffected Then
				' ABCSaleValue is returned on its own; ABCSaleQty is not multiplied into it.
				Return m_ABCSaleValue
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ABCSaleValue") Then
				
					Throw New ExpressionFoundException("ABCSaleValue")
					
				End If

				' Setting the value does not recompute ABCSaleQty.
				m_ABCSaleValue = Value
				DirtyFields.Item("ABCSaleValue") = "ABCSaleValue"

				AssignmentParams.Item("@param_ABCSaleValue") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ConvertionFactor is an Integer, so fractional factors cannot be stored; a fractional column
	''' value is rounded when loaded.
	''' </summary>
	Public Property ConvertionFactor() As Integer

		Get

			If Not Me.IsAffected Then
				' The factor comes back as an Integer, so a ratio such as 2.5 units cannot be
				' represented here.
				Return m_ConvertionFactor
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ConvertionFactor") Then
				
					Throw New ExpressionFoundException("ConvertionFactor")
					
				End If

				' Zero is accepted, so code that divides by this factor must guard against it
				' itself.
				m_ConvertionFactor = Value
				DirtyFields.Item("ConvertionFactor") = "ConvertionFactor"

				AssignmentParams.Item("@param_ConvertionFactor") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ConvertionUnitDesc is a String. A null column reads Nothing.
	''' </summary>
	Public Property ConvertionUnitDesc() As String

		Get

			If Not Me.IsAffected Then
				' The description is returned as loaded; it is not checked against
				' ConvertionFactor.
				Return m_ConvertionUnitDesc
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ConvertionUnitDesc") Then
				
					Throw New ExpressionFoundException("ConvertionUnitDesc")
					
				End If

				' The text is stored on its own; changing it leaves ConvertionFactor untouched.
				m_ConvertionUnitDesc = Value
				DirtyFields.Item("ConvertionUnitDesc") = "ConvertionUnitDesc"

				AssignmentParams.Item("@param_ConvertionUnitDesc") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TransactionId is an Integer column. It reads 0 when null.
	''' </summary>
	Public Property TransactionId() As Integer

		Get

			If Not Me.IsAffected Then
				' TransactionId reads 0 when no row was loaded or the column was null.
				Return m_TransactionId
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TransactionId") Then
				
					Throw New ExpressionFoundException("TransactionId")
					
				End If

				' Any Integer is stored; nothing checks that the transaction exists.
				m_TransactionId = Value
				DirtyFields.Item("TransactionId") = "TransactionId"

				AssignmentParams.Item("@param_TransactionId") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SoldProductId is an Integer, stored as given.
	''' </summary>
	Public Property SoldProductId() As Integer

		Get

			If Not Me.IsAffected Then
				' SoldProductId is returned as stored; it is not compared with ProductCode.
				Return m_SoldProductId
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SoldProductId") Then
				
					Throw New ExpressionFoundException("SoldProductId")
					
				End If

				' The value is stored without reference to TransactionId.
				m_SoldProductId = Value
				DirtyFields.Item("SoldProductId") = "SoldProductId"

				AssignmentParams.Item("@param_SoldProductId") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' WantedBookId is an Integer, separate from BatchStockForWantedBook.
	''' </summary>
	Public Property WantedBookId() As Integer

		Get

			If Not Me.IsAffected Then
				' WantedBookId reads 0 when unset.
				Return m_WantedBookId
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_WantedBookId") Then
				
					Throw New ExpressionFoundException("WantedBookId")
					
				End If

				' Setting the identifier does not change BatchStockForWantedBook.
				m_WantedBookId = Value
				DirtyFields.Item("WantedBookId") = "WantedBookId"

				AssignmentParams.Item("@param_WantedBookId") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AllId is an Integer. It is loaded and set independently of OrderAllId.
	''' </summary>
	Public Property AllId() As Integer

		Get

			If Not Me.IsAffected Then
				' AllId is returned as stored, independent of OrderAllId.
				Return m_AllId
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AllId") Then
				
					Throw New ExpressionFoundException("AllId")
					
				End If

				' Any Integer is accepted and queued.
				m_AllId = Value
				DirtyFields.Item("AllId") = "AllId"

				AssignmentParams.Item("@param_AllId") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BatchAndExpiryCompulsory is a Boolean. A null column leaves False.
	''' </summary>
	Public Property BatchAndExpiryCompulsory() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null, so a missing value reads
				' as "not compulsory".
				Return m_BatchAndExpiryCompulsory
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BatchAndExpiryCompulsory") Then
				
					Throw New ExpressionFoundException("BatchAndExpiryCompulsory")
					
				End If

				' Turning this on does not check BatchDescription or ExpiryDate for existing
				' values.
				m_BatchAndExpiryCompulsory = Value
				DirtyFields.Item("BatchAndExpiryCompulsory") = "BatchAndExpiryCompulsory"

				AssignmentParams.Item("@param_BatchAndExpiryCompulsory") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BatchStockForWantedBook is a Boolean column.
	''' </summary>
	Public Property BatchStockForWantedBook() As Boolean

		Get

			If Not Me.IsAffected Then
				' The flag is returned on its own; WantedBookId is not consulted.
				Return m_BatchStockForWantedBook
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BatchStockForWantedBook") Then
				
					Throw New ExpressionFoundException("BatchStockForWantedBook")
					
				End If

				' Setting the flag does not change WantedBookId.
				m_BatchStockForWantedBook = Value
				DirtyFields.Item("BatchStockForWantedBook") = "BatchStockForWantedBook"

				AssignmentParams.Item("@param_BatchStockForWantedBook") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' UnitBasedBilling is a Boolean. A null column leaves False.
	''' </summary>
	Public Property UnitBasedBilling() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_UnitBasedBilling
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_UnitBasedBilling") Then
				
					Throw New ExpressionFoundException("UnitBasedBilling")
					
				End If

				' The flag is stored without changing any unit or price field.
				m_UnitBasedBilling = Value
				DirtyFields.Item("UnitBasedBilling") = "UnitBasedBilling"

				AssignmentParams.Item("@param_UnitBasedBilling") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DoNotCheckStock is a Boolean. This class does not consult it anywhere.
	''' </summary>
	Public Property DoNotCheckStock() As Boolean

		Get

			If Not Me.IsAffected Then
				' The flag is returned as stored; nothing else in this class reads it.
				Return m_DoNotCheckStock
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DoNotCheckStock") Then
				
					Throw New ExpressionFoundException("DoNotCheckStock")
					
				End If

				' Setting True here does not stop TotalStock from being set to any value.
				m_DoNotCheckStock = Value
				DirtyFields.Item("DoNotCheckStock") = "DoNotCheckStock"

				AssignmentParams.Item("@param_DoNotCheckStock") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AcceptRate is a Boolean, while AcceptZeroRate is an Integer.
	''' </summary>
	Public Property AcceptRate() As Boolean

		Get

			If Not Me.IsAffected Then
				' AcceptRate is returned as a Boolean; AcceptZeroRate is a separate Integer
				' column.
				Return m_AcceptRate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AcceptRate") Then
				
					Throw New ExpressionFoundException("AcceptRate")
					
				End If

				' The flag is stored on its own, without touching SalePrice.
				m_AcceptRate = Value
				DirtyFields.Item("AcceptRate") = "AcceptRate"

				AssignmentParams.Item("@param_AcceptRate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PriceLevel is a Boolean, not a numeric level.
	''' </summary>
	Public Property PriceLevel() As Boolean

		Get

			If Not Me.IsAffected Then
				' Only True or False can come back here, so any numeric level must live in another
				' column.
				Return m_PriceLevel
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PriceLevel") Then
				
					Throw New ExpressionFoundException("PriceLevel")
					
				End If

				' Setting PriceLevel does not alter RateGroupCode or RateType.
				m_PriceLevel = Value
				DirtyFields.Item("PriceLevel") = "PriceLevel"

				AssignmentParams.Item("@param_PriceLevel") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' LastQuotePrice is a Double stored as given.
	''' </summary>
	Public Property LastQuotePrice() As Double

		Get

			If Not Me.IsAffected Then
				' LastQuotePrice reads 0 on a new instance whose column was null.
				Return m_LastQuotePrice
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_LastQuotePrice") Then
				
					Throw New ExpressionFoundException("LastQuotePrice")
					
				End If

				' The price is stored without comparison to PurchasePrice.
				m_LastQuotePrice = Value
				DirtyFields.Item("LastQuotePrice") = "LastQuotePrice"

				AssignmentParams.Item("@param_LastQuotePrice") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PriceChange is a Double. Negative values are accepted.
	''' </summary>
	Public Property PriceChange() As Double

		Get

			If Not Me.IsAffected Then
				' PriceChange is returned as stored; it is not applied to SalePrice here.
				Return m_PriceChange
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PriceChange") Then
				
					Throw New ExpressionFoundException("PriceChange")
					
				End If

				' Setting a change value does not recompute any price.
				m_PriceChange = Value
				DirtyFields.Item("PriceChange") = "PriceChange"

				AssignmentParams.Item("@param_PriceChange") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CommodityCode is a String. A null column reads Nothing.
	''' </summary>
	Public Property CommodityCode() As String

		Get

			If Not Me.IsAffected Then
				' CommodityCode is text, so leading zeros in the code are kept.
				Return m_CommodityCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CommodityCode") Then
				
					Throw New ExpressionFoundException("CommodityCode")
					
				End If

				' Any text is accepted and queued unchanged.
				m_CommodityCode = Value
				DirtyFields.Item("CommodityCode") = "CommodityCode"

				AssignmentParams.Item("@param_CommodityCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' InstitutePrice is a Double with no link to SalePrice here.
	''' </summary>
	Public Property InstitutePrice() As Double

		Get

			If Not Me.IsAffected Then
				' InstitutePrice reads 0 on a new instance whose column was null.
				Return m_InstitutePrice
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_InstitutePrice") Then
				
					Throw New ExpressionFoundException("InstitutePrice")
					
				End If

				' Negative prices are accepted as they are.
				m_InstitutePrice = Value
				DirtyFields.Item("InstitutePrice") = "InstitutePrice"

				AssignmentParams.Item("@param_InstitutePrice") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CtrlOrDCtrlProduct is a Boolean. A null column leaves False.
	''' </summary>
	Public Property CtrlOrDCtrlProduct() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_CtrlOrDCtrlProduct
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CtrlOrDCtrlProduct") Then
				
					Throw New ExpressionFoundException("CtrlOrDCtrlProduct")
					
				End If

				' The flag is stored without effect on ScheduleCode or ScheduleTypeCode.
				m_CtrlOrDCtrlProduct = Value
				DirtyFields.Item("CtrlOrDCtrlProduct") = "CtrlOrDCtrlProduct"

				AssignmentParams.Item("@param_CtrlOrDCtrlProduct") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ImportedDate is a DateTime and is not checked against IsImported.
	''' </summary>
	Public Property ImportedDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' DateTime.MinValue here means no import date was loaded or set.
				Return m_ImportedDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ImportedDate") Then
				
					Throw New ExpressionFoundException("ImportedDate")
					
				End If

				' A date can be stored while IsImported stays false; the two are not kept in step.
				m_ImportedDate = Value
				DirtyFields.Item("ImportedDate") = "ImportedDate"

				AssignmentParams.Item("@param_ImportedDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' IsImported is a Boolean, set independently of ImportedDate and FileName.
	''' </summary>
	Public Property IsImported() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_IsImported
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_IsImported") Then
				
					Throw New ExpressionFoundException("IsImported")
					
				End If

				' Setting the flag does not fill ImportedDate or FileName.
				m_IsImported = Value
				DirtyFields.Item("IsImported") = "IsImported"

				AssignmentParams.Item("@param_IsImported") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' FileName is a plain String. This class does not check it as a path.
	''' </summary>
	Public Property FileName() As String

		Get

			If Not Me.IsAffected Then
				' FileName is returned as loaded; no path is checked or normalised.
				Return m_FileName
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_FileName") Then
				
					Throw New ExpressionFoundException("FileName")
					
				End If

				' Any text is accepted, including values that are not valid file names.
				m_FileName = Value
				DirtyFields.Item("FileName") = "FileName"

				AssignmentParams.Item("@param_FileName") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' LPName is a String column.
	''' </summary>
	Public Property LPName() As String

		Get

			If Not Me.IsAffected Then
				' LPName is returned as loaded, untrimmed.
				Return m_LPName
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_LPName") Then
				
					Throw New ExpressionFoundException("LPName")
					
				End If

				' The text is stored as given, with no length check here.
				m_LPName = Value
				DirtyFields.Item("LPName") = "LPName"

				AssignmentParams.Item("@param_LPName") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' GodownNumber is an Integer. It reads 0 when unset.
	''' </summary>
	Public Property GodownNumber() As Integer

		Get

			If Not Me.IsAffected Then
				' GodownNumber reads 0 when unset, the same as a stored number 0.
				Return m_GodownNumber
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_GodownNumber") Then
				
					Throw New ExpressionFoundException("GodownNumber")
					
				End If

				' Any Integer is stored; nothing checks that the godown exists.
				m_GodownNumber = Value
				DirtyFields.Item("GodownNumber") = "GodownNumber"

				AssignmentParams.Item("@param_GodownNumber") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CreationDate is a DateTime. This class does not fill it automatically.
	''' </summary>
	Public Property CreationDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' DateTime.MinValue here means the creation date was neither loaded nor set.
				Return m_CreationDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CreationDate") Then
				
					Throw New ExpressionFoundException("CreationDate")
					
				End If

				' The date is taken from the caller; no clock is read in this class.
				m_CreationDate = Value
				DirtyFields.Item("CreationDate") = "CreationDate"

				AssignmentParams.Item("@param_CreationDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CreatedbyUser is a String, stored as given.
	''' </summary>
	Public Property CreatedbyUser() As String

		Get

			If Not Me.IsAffected Then
				' CreatedbyUser is returned as loaded; it is not filled from the current user.
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
				
					Throw New ExpressionFoundException("CreatedbyUser")
					
				End If

				' Any text, including an empty string, is accepted.
				m_CreatedbyUser = Value
				DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"

				AssignmentParams.Item("@param_CreatedbyUser") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ModifiedDate is a DateTime. Setters of other properties do not update it.
	''' </summary>
	Public Property ModifiedDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' ModifiedDate is returned as stored; other setters leave it untouched.
				Return m_ModifiedDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
				
					Throw New ExpressionFoundException("ModifiedDate")
					
				End If

				' The date is stored as given; a caller that wants it current must pass the time
				' itself.
				m_ModifiedDate = Value
				DirtyFields.Item("ModifiedDate") = "ModifiedDate"

				AssignmentParams.Item("@param_ModifiedDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ModifiedbyUser is a String. Other setters do not update it either.
	''' </summary>
	Public Property ModifiedbyUser() As String

		Get

			If Not Me.IsAffected Then
				' The name is returned as loaded; no current user is looked up.
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
				
					Throw New ExpressionFoundException("ModifiedbyUser")
					
				End If

				' Any text is accepted and queued as given.
				m_ModifiedbyUser = Value
				DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"

				AssignmentParams.Item("@param_ModifiedbyUser") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' isActive is a Byte, not a Boolean, so callers must pass 0 to 255. The property name starts
	''' in lower case, which matters for GetProperties, where the lookup is case-sensitive.
	''' </summary>
	Public Property isActive() As Byte

		Get

			If Not Me.IsAffected Then
				' The value comes back as a Byte, so a caller testing it as a Boolean must compare
				' it with 0 itself.
				Return m_isActive
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Byte)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_isActive") Then
				
					Throw New ExpressionFoundException("isActive")
					
				End If

				' The Byte parameter means 256 or -1 fail at the call site, before this setter
				' runs.
				m_isActive = Value
				DirtyFields.Item("isActive") = "isActive"

				AssignmentParams.Item("@param_isActive") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AllowExpiryClaim is a Boolean. A null column leaves False.
	''' </summary>
	Public Property AllowExpiryClaim() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_AllowExpiryClaim
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AllowExpiryClaim") Then
				
					Throw New ExpressionFoundException("AllowExpiryClaim")
					
				End If

				' The flag is stored without reference to AllowExpiryReplacement or ExpiryDate.
				m_AllowExpiryClaim = Value
				DirtyFields.Item("AllowExpiryClaim") = "AllowExpiryClaim"

				AssignmentParams.Item("@param_AllowExpiryClaim") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BrandCode is an Integer column.
	''' </summary>
	Public Property BrandCode() As Integer

		Get

			If Not Me.IsAffected Then
				' BrandCode reads 0 when unset.
				Return m_BrandCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BrandCode") Then
				
					Throw New ExpressionFoundException("BrandCode")
					
				End If

				' Any Integer is stored without a check that the brand exists.
				m_BrandCode = Value
				DirtyFields.Item("BrandCode") = "BrandCode"

				AssignmentParams.Item("@param_BrandCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' FreeSchemeBasedon is a Byte. Its setter accepts only 0 to 255.
	''' </summary>
	Public Property FreeSchemeBasedon() As Byte

		Get

			If Not Me.IsAffected Then
				' The value is returned as a Byte, independent of FreeScheme and FreeType.
				Return m_FreeSchemeBasedon
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Byte)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_FreeSchemeBasedon") Then
				
					Throw New ExpressionFoundException("FreeSchemeBasedon")
					
				End If

				' Only 0 to 255 can reach this line, since the Byte parameter rejects anything
				' else at the call.
				m_FreeSchemeBasedon = Value
				DirtyFields.Item("FreeSchemeBasedon") = "FreeSchemeBasedon"

				AssignmentParams.Item("@param_FreeSchemeBasedon") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DoNotCheckCostInBill is a Boolean. A null column leaves False.
	''' </summary>
	Public Property DoNotCheckCostInBill() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance, so costs are checked
				' by default on such a row.
				Return m_DoNotCheckCostInBill
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DoNotCheckCostInBill") Then
				
					Throw New ExpressionFoundException("DoNotCheckCostInBill")
					
				End If

				' The flag is stored on its own; CheckCostInReturn is a separate Integer column.
				m_DoNotCheckCostInBill = Value
				DirtyFields.Item("DoNotCheckCostInBill") = "DoNotCheckCostInBill"

				AssignmentParams.Item("@param_DoNotCheckCostInBill") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductGroupCode is an Integer, separate from IndentProductGroupCode.
	''' </summary>
	Public Property ProductGroupCode() As Integer

		Get

			If Not Me.IsAffected Then
				' ProductGroupCode reads 0 when unset.
				Return m_ProductGroupCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductGroupCode") Then
				
					Throw New ExpressionFoundException("ProductGroupCode")
					
				End If

				' Setting the group does not change IndentProductGroupCode.
				m_ProductGroupCode = Value
				DirtyFields.Item("ProductGroupCode") = "ProductGroupCode"

				AssignmentParams.Item("@param_ProductGroupCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductStrengthCode is an Integer column.
	''' </summary>
	Public Property ProductStrengthCode() As Integer

		Get

			If Not Me.IsAffected Then
				' The code is returned as stored; Strength1 to Strength5 are separate text
				' columns.
				Return m_ProductStrengthCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductStrengthCode") Then
				
					Throw New ExpressionFoundException("ProductStrengthCode")
					
				End If

				' Any Integer is stored without a check that the strength exists.
				m_ProductStrengthCode = Value
				DirtyFields.Item("ProductStrengthCode") = "ProductStrengthCode"

				AssignmentParams.Item("@param_ProductStrengthCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PackingCode is an Integer. It reads 0 when unset.
	''' </summary>
	Public Property PackingCode() As Integer

		Get

			If Not Me.IsAffected Then
				' PackingCode is returned on its own; PackageId and PackageInformation are
				' separate columns.
				Return m_PackingCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PackingCode") Then
				
					Throw New ExpressionFoundException("PackingCode")
					
				End If

				' Setting PackingCode leaves PackageId unchanged.
				m_PackingCode = Value
				DirtyFields.Item("PackingCode") = "PackingCode"

				AssignmentParams.Item("@param_PackingCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ComputedMinStock is a Double. This class does not compute it; it is loaded and set like any
	''' other column.
	''' </summary>
	Public Property ComputedMinStock() As Double

		Get

			If Not Me.IsAffected Then
				' The value comes back as loaded or set; MinimumStockLevel is not consulted.
				Return m_ComputedMinStock
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ComputedMinStock") Then
				
					Throw New ExpressionFoundException("ComputedMinStock")
					
				End If

				' Setting this does not change MinimumStockLevel.
				m_ComputedMinStock = Value
				DirtyFields.Item("ComputedMinStock") = "ComputedMinStock"

				AssignmentParams.Item("@param_ComputedMinStock") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ComputedMaxStock is likewise a plain Double column.
	''' </summary>
	Public Property ComputedMaxStock() As Double

		Get

			If Not Me.IsAffected Then
				' The value is returned as stored; MaximumStockLevel is a separate column.
				Return m_ComputedMaxStock
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ComputedMaxStock") Then
				
					Throw New ExpressionFoundException("ComputedMaxStock")
					
				End If

				' Any Double is accepted, including one below ComputedMinStock.
				m_ComputedMaxStock = Value
				DirtyFields.Item("ComputedMaxStock") = "ComputedMaxStock"

				AssignmentParams.Item("@param_ComputedMaxStock") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductRemark is an Integer, unrelated to the String Remarks.
	''' </summary>
	Public Property ProductRemark() As Integer

		Get

			If Not Me.IsAffected Then
				' ProductRemark is returned as an Integer; the text in Remarks is not involved.
				Return m_ProductRemark
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductRemark") Then
				
					Throw New ExpressionFoundException("ProductRemark")
					
				End If

				' Any Integer is stored and queued.
				m_ProductRemark = Value
				DirtyFields.Item("ProductRemark") = "ProductRemark"

				AssignmentParams.Item("@param_ProductRemark") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductDrugCode is an Integer column.
	''' </summary>
	Public Property ProductDrugCode() As Integer

		Get

			If Not Me.IsAffected Then
				' ProductDrugCode reads 0 when unset.
				Return m_ProductDrugCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductDrugCode") Then
				
					Throw New ExpressionFoundException("ProductDrugCode")
					
				End If

				' The code is stored without a check against ScheduleCode or any other drug field.
				m_ProductDrugCode = Value
				DirtyFields.Item("ProductDrugCode") = "ProductDrugCode"

				AssignmentParams.Item("@param_ProductDrugCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' IsMatrixProduct is an Integer. Any whole number is stored, not just 0 and 1.
	''' </summary>
	Public Property IsMatrixProduct() As Integer

		Get

			If Not Me.IsAffected Then
				' The result is a whole number, so a caller testing it as a flag must decide how
				' values other than 0 and 1 count.
				Return m_IsMatrixProduct
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_IsMatrixProduct") Then
				
					Throw New ExpressionFoundException("IsMatrixProduct")
					
				End If

				' Any Integer is stored, so setting 2 is kept as 2, not turned into 1.
				m_IsMatrixProduct = Value
				DirtyFields.Item("IsMatrixProduct") = "IsMatrixProduct"

				AssignmentParams.Item("@param_IsMatrixProduct") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AttributeCount1 through AttributeCount5 are five independent Integer columns. Each has its
	''' own dirty and parameter key.
	''' </summary>
	Public Property AttributeCount1() As Integer

		Get

			If Not Me.IsAffected Then
				' AttributeCount1 reads 0 when unset; it is not derived from the other attribute
				' counts.
				Return m_AttributeCount1
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AttributeCount1") Then
				
					Throw New ExpressionFoundException("AttributeCount1")
					
				End If

				' Setting one count does not change any of AttributeCount2 to AttributeCount5.
				m_AttributeCount1 = Value
				DirtyFields.Item("AttributeCount1") = "AttributeCount1"

				AssignmentParams.Item("@param_AttributeCount1") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AttributeCount2 is the second of five Integer columns with the same guard, expression check
	''' and tracking as AttributeCount1.
	''' </summary>
	Public Property AttributeCount2() As Integer

		Get

			If Not Me.IsAffected Then
				Return m_AttributeCount2
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AttributeCount2") Then
				
					Throw New ExpressionFoundException("AttributeCount2")
					
				End If

				' Any Integer is stored, negative values included.
				m_AttributeCount2 = Value
				DirtyFields.Item("AttributeCount2") = "AttributeCount2"

				AssignmentParams.Item("@param_AttributeCount2") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AttributeCount3 follows the same pattern with its own field, key and column name.
	''' </summary>
	Public Property AttributeCount3() As Integer

		Get

			If Not Me.IsAffected Then
				Return m_AttributeCount3
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AttributeCount3") Then
				
					Throw New ExpressionFoundException("AttributeCount3")
					
				End If

				' The value replaces the field and is queued under "@param_AttributeCount3" only.
				m_AttributeCount3 = Value
				DirtyFields.Item("AttributeCount3") = "AttributeCount3"

				AssignmentParams.Item("@param_AttributeCount3") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AttributeCount4 follows the same pattern with its own field, key and column name.
	''' </summary>
	Public Property AttributeCount4() As Integer

		Get

			If Not Me.IsAffected Then
				Return m_AttributeCount4
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AttributeCount4") Then
				
					Throw New ExpressionFoundException("AttributeCount4")
					
				End If

				' Setting AttributeCount4 leaves the other four counts untouched.
				m_AttributeCount4 = Value
				DirtyFields.Item("AttributeCount4") = "AttributeCount4"

				AssignmentParams.Item("@param_AttributeCount4") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AttributeCount5 is the last of the five attribute counts and works like the others.
	''' </summary>
	Public Property AttributeCount5() As Integer

		Get

			If Not Me.IsAffected Then
				Return m_AttributeCount5
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AttributeCount5") Then
				
					Throw New ExpressionFoundException("AttributeCount5")
					
				End If

				' Any Integer is stored and queued under its own key.
				m_AttributeCount5 = Value
				DirtyFields.Item("AttributeCount5") = "AttributeCount5"

				AssignmentParams.Item("@param_AttributeCount5") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DefaultDiscountPercentage is a Double stored as given. Nothing here limits it to 0 to 100.
	''' </summary>
	Public Property DefaultDiscountPercentage() As Double

		Get

			If Not Me.IsAffected Then
				' The percentage comes back as stored; it is not applied to any price here.
				Return m_DefaultDiscountPercentage
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DefaultDiscountPercentage") Then
				
					Throw New ExpressionFoundException("DefaultDiscountPercentage")
					
				End If

				' A value of 150 or -5 is accepted as it is.
				m_DefaultDiscountPercentage = Value
				DirtyFields.Item("DefaultDiscountPercentage") = "DefaultDiscountPercentage"

				AssignmentParams.Item("@param_DefaultDiscountPercentage") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DonotPrintBarcode is a Boolean. A null column leaves False.
	''' </summary>
	Public Property DonotPrintBarcode() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance, so printing is not
				' suppressed by default on such a row.
				Return m_DonotPrintBarcode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DonotPrintBarcode") Then
				
					Throw New ExpressionFoundException("DonotPrintBarcode")
					
				End If

				' The flag is stored without changing BarCodeDesign or BarCodeDescription.
				m_DonotPrintBarcode = Value
				DirtyFields.Item("DonotPrintBarcode") = "DonotPrintBarcode"

				AssignmentParams.Item("@param_DonotPrintBarcode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductLevelDiscount is a Boolean column.
	''' </summary>
	Public Property ProductLevelDiscount() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_ProductLevelDiscount
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductLevelDiscount") Then
				
					Throw New ExpressionFoundException("ProductLevelDiscount")
					
				End If

				' The flag is stored without changing any discount amount.
				m_ProductLevelDiscount = Value
				DirtyFields.Item("ProductLevelDiscount") = "ProductLevelDiscount"

				AssignmentParams.Item("@param_ProductLevelDiscount") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Markup is a Double. Setting it does not change SalePrice here.
	''' </summary>
	Public Property Markup() As Double

		Get

			If Not Me.IsAffected Then
				' Markup is returned as stored; SalePrice is not derived from it.
				Return m_Markup
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Markup") Then
				
					Throw New ExpressionFoundException("Markup")
					
				End If

				' Negative markups are accepted as they are.
				m_Markup = Value
				DirtyFields.Item("Markup") = "Markup"

				AssignmentParams.Item("@param_Markup") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MarkDown is a Double, tracked apart from Markup.
	''' </summary>
	Public Property MarkDown() As Double

		Get

			If Not Me.IsAffected Then
				' MarkDown reads 0 when unset.
				Return m_MarkDown
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MarkDown") Then
				
					Throw New ExpressionFoundException("MarkDown")
					
				End If

				' Setting MarkDown leaves Markup and SalePrice unchanged.
				m_MarkDown = Value
				DirtyFields.Item("MarkDown") = "MarkDown"

				AssignmentParams.Item("@param_MarkDown") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ReworkSalePrice is a Boolean. This class does not act on it.
	''' </summary>
	Public Property ReworkSalePrice() As Boolean

		Get

			If Not Me.IsAffected Then
				' The flag is returned as stored; nothing here recomputes SalePrice when it is
				' true.
				Return m_ReworkSalePrice
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ReworkSalePrice") Then
				
					Throw New ExpressionFoundException("ReworkSalePrice")
					
				End If

				' Turning this on does not recompute any price at the time of the set.
				m_ReworkSalePrice = Value
				DirtyFields.Item("ReworkSalePrice") = "ReworkSalePrice"

				AssignmentParams.Item("@param_ReworkSalePrice") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MultipleInput is an Integer column.
	''' </summary>
	Public Property MultipleInput() As Integer

		Get

			If Not Me.IsAffected Then
				' MultipleInput reads 0 when unset.
				Return m_MultipleInput
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MultipleInput") Then
				
					Throw New ExpressionFoundException("MultipleInput")
					
				End If

				' Any Integer is stored and queued.
				m_MultipleInput = Value
				DirtyFields.Item("MultipleInput") = "MultipleInput"

				AssignmentParams.Item("@param_MultipleInput") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' LpPackageInformation is a String, separate from PackageInformation.
	''' </summary>
	Public Property LpPackageInformation() As String

		Get

			If Not Me.IsAffected Then
				' The text is returned as loaded, independent of PackageInformation.
				Return m_LpPackageInformation
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_LpPackageInformation") Then
				
					Throw New ExpressionFoundException("LpPackageInformation")
					
				End If

				' Setting this does not copy anything into PackageInformation.
				m_LpPackageInformation = Value
				DirtyFields.Item("LpPackageInformation") = "LpPackageInformation"

				AssignmentParams.Item("@param_LpPackageInformation") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AllowNegativeStock is a Boolean. The TotalStock setter does not consult it.
	''' </summary>
	Public Property AllowNegativeStock() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_AllowNegativeStock
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AllowNegativeStock") Then
				
					Throw New ExpressionFoundException("AllowNegativeStock")
					
				End If

				' The flag is stored on its own and is not checked against the current TotalStock.
				m_AllowNegativeStock = Value
				DirtyFields.Item("AllowNegativeStock") = "AllowNegativeStock"

				AssignmentParams.Item("@param_AllowNegativeStock") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' OrderDate is a DateTime. A null column leaves DateTime.MinValue.
	''' </summary>
	Public Property OrderDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' DateTime.MinValue here means no order date was loaded or set.
				Return m_OrderDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_OrderDate") Then
				
					Throw New ExpressionFoundException("OrderDate")
					
				End If

				' The full DateTime is queued, time part included.
				m_OrderDate = Value
				DirtyFields.Item("OrderDate") = "OrderDate"

				AssignmentParams.Item("@param_OrderDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' OrderTime is a full DateTime, not a TimeSpan, so it also carries a date part.
	''' </summary>
	Public Property OrderTime() As DateTime

		Get

			If Not Me.IsAffected Then
				' The value carries a date part as well, whatever date the column or caller
				' supplied.
				Return m_OrderTime
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_OrderTime") Then
				
					Throw New ExpressionFoundException("OrderTime")
					
				End If

				' The whole DateTime is stored, so a caller passing only a time of day gets
				' whatever date that DateTime holds.
				m_OrderTime = Value
				DirtyFields.Item("OrderTime") = "OrderTime"

				AssignmentParams.Item("@param_OrderTime") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' RateGroupCode is an Integer column.
	''' </summary>
	Public Property RateGroupCode() As Integer

		Get

			If Not Me.IsAffected Then
				' RateGroupCode reads 0 when unset.
				Return m_RateGroupCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_RateGroupCode") Then
				
					Throw New ExpressionFoundException("RateGroupCode")
					
				End If

				' Setting the group does not change RateType or PriceLevel.
				m_RateGroupCode = Value
				DirtyFields.Item("RateGroupCode") = "RateGroupCode"

				AssignmentParams.Item("@param_RateGroupCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ConversionCaseLot is an Integer, separate from ConvertionFactor.
	''' </summary>
	Public Property ConversionCaseLot() As Integer

		Get

			If Not Me.IsAffected Then
				' The value comes back as an Integer; ConvertionFactor is not consulted.
				Return m_ConversionCaseLot
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ConversionCaseLot") Then
				
					Throw New ExpressionFoundException("ConversionCaseLot")
					
				End If

				' Zero and negative values are accepted.
				m_ConversionCaseLot = Value
				DirtyFields.Item("ConversionCaseLot") = "ConversionCaseLot"

				AssignmentParams.Item("@param_ConversionCaseLot") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ShippingLot is a String, so it may hold non-numeric text.
	''' </summary>
	Public Property ShippingLot() As String

		Get

			If Not Me.IsAffected Then
				' ShippingLot is text, so it is returned exactly as loaded.
				Return m_ShippingLot
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ShippingLot") Then
				
					Throw New ExpressionFoundException("ShippingLot")
					
				End If

				' Any text is accepted, including non-numeric lot labels.
				m_ShippingLot = Value
				DirtyFields.Item("ShippingLot") = "ShippingLot"

				AssignmentParams.Item("@param_ShippingLot") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AllowExpiryReplacement is a Boolean. A null column leaves False.
	''' </summary>
	Public Property AllowExpiryReplacement() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_AllowExpiryReplacement
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AllowExpiryReplacement") Then
				
					Throw New ExpressionFoundException("AllowExpiryReplacement")
					
				End If

				' The flag is stored without reference to NoOfMonthExpiryAllowed.
				m_AllowExpiryReplacement = Value
				DirtyFields.Item("AllowExpiryReplacement") = "AllowExpiryReplacement"

				AssignmentParams.Item("@param_AllowExpiryReplacement") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' NoOfMonthExpiryAllowed is an Integer. Negative values are accepted by the setter.
	''' </summary>
	Public Property NoOfMonthExpiryAllowed() As Integer

		Get

			If Not Me.IsAffected Then
				' The count reads 0 when unset, the same as a stored zero months.
				Return m_NoOfMonthExpiryAllowed
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_NoOfMonthExpiryAllowed") Then
				
					Throw New ExpressionFoundException("NoOfMonthExpiryAllowed")
					
				End If

				' The value is not checked against ExpiryDate or AllowExpiryReplacement.
				m_NoOfMonthExpiryAllowed = Value
				DirtyFields.Item("NoOfMonthExpiryAllowed") = "NoOfMonthExpiryAllowed"

				AssignmentParams.Item("@param_NoOfMonthExpiryAllowed") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductDiscountEligibility is a Boolean, separate from CashDiscountEligibility.
	''' </summary>
	Public Property ProductDiscountEligibility() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_ProductDiscountEligibility
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductDiscountEligibility") Then
				
					Throw New ExpressionFoundException("ProductDiscountEligibility")
					
				End If

				' The flag is stored independently of CashDiscountEligibility and
				' ProductLevelDiscount.
				m_ProductDiscountEligibility = Value
				DirtyFields.Item("ProductDiscountEligibility") = "ProductDiscountEligibility"

				AssignmentParams.Item("@param_ProductDiscountEligibility") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ScheduleTypeCode is an Integer, separate from ScheduleCode.
	''' </summary>
	Public Property ScheduleTypeCode() As Integer

		Get

			If Not Me.IsAffected Then
				' ScheduleTypeCode reads 0 when unset.
				Return m_ScheduleTypeCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ScheduleTypeCode") Then
				
					Throw New ExpressionFoundException("ScheduleTypeCode")
					
				End If

				' Setting it leaves ScheduleCode unchanged.
				m_ScheduleTypeCode = Value
				DirtyFields.Item("ScheduleTypeCode") = "ScheduleTypeCode"

				AssignmentParams.Item("@param_ScheduleTypeCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AIOCDProductCode is a String column.
	''' </summary>
	Public Property AIOCDProductCode() As String

		Get

			If Not Me.IsAffected Then
				' The code is returned as text, with any leading zeros kept.
				Return m_AIOCDProductCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AIOCDProductCode") Then
				
					Throw New ExpressionFoundException("AIOCDProductCode")
					
				End If

				' Any text is accepted and queued.
				m_AIOCDProductCode = Value
				DirtyFields.Item("AIOCDProductCode") = "AIOCDProductCode"

				AssignmentParams.Item("@param_AIOCDProductCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' FreeQuantity is a Double, so fractional quantities are kept.
	''' </summary>
	Public Property FreeQuantity() As Double

		Get

			If Not Me.IsAffected Then
				' FreeQuantity reads 0 when unset.
				Return m_FreeQuantity
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_FreeQuantity") Then
				
					Throw New ExpressionFoundException("FreeQuantity")
					
				End If

				' Fractional quantities are accepted even when AllowFractions is false.
				m_FreeQuantity = Value
				DirtyFields.Item("FreeQuantity") = "FreeQuantity"

				AssignmentParams.Item("@param_FreeQuantity") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DiscountType is an Integer. This class does not interpret it alongside DiscountValue.
	''' </summary>
	Public Property DiscountType() As Integer

		Get

			If Not Me.IsAffected Then
				' DiscountType reads 0 when unset, the same as a stored type 0.
				Return m_DiscountType
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DiscountType") Then
				
					Throw New ExpressionFoundException("DiscountType")
					
				End If

				' Setting the type does not reinterpret or change DiscountValue.
				m_DiscountType = Value
				DirtyFields.Item("DiscountType") = "DiscountType"

				AssignmentParams.Item("@param_DiscountType") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DiscountValue is a Double stored as given.
	''' </summary>
	Public Property DiscountValue() As Double

		Get

			If Not Me.IsAffected Then
				' DiscountValue is returned as stored; DiscountType is not applied to it.
				Return m_DiscountValue
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DiscountValue") Then
				
					Throw New ExpressionFoundException("DiscountValue")
					
				End If

				' Negative values are accepted as they are.
				m_DiscountValue = Value
				DirtyFields.Item("DiscountValue") = "DiscountValue"

				AssignmentParams.Item("@param_DiscountValue") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' HasProductOrderAttribute is a Boolean. A null column leaves False.
	''' </summary>
	Public Property HasProductOrderAttribute() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_HasProductOrderAttribute
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_HasProductOrderAttribute") Then
				
					Throw New ExpressionFoundException("HasProductOrderAttribute")
					
				End If

				' The flag is stored without creating or checking any attribute data.
				m_HasProductOrderAttribute = Value
				DirtyFields.Item("HasProductOrderAttribute") = "HasProductOrderAttribute"

				AssignmentParams.Item("@param_HasProductOrderAttribute") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' FirstPODate is a DateTime with DateTime.MinValue as its null default.
	''' </summary>
	Public Property FirstPODate() As DateTime

		Get

			If Not Me.IsAffected Then
				' DateTime.MinValue here means no first purchase order date was loaded or set.
				Return m_FirstPODate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_FirstPODate") Then
				
					Throw New ExpressionFoundException("FirstPODate")
					
				End If

				' Any DateTime is accepted, including one later than CreationDate.
				m_FirstPODate = Value
				DirtyFields.Item("FirstPODate") = "FirstPODate"

				AssignmentParams.Item("@param_FirstPODate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SaleprcieAndMrpCalcPercent is a Double; the spelling of the name must be kept in every key
	''' string that refers to it.
	''' </summary>
	Public Property SaleprcieAndMrpCalcPercent() As Double

		Get

			If Not Me.IsAffected Then
				' The percentage comes back as stored; no price is computed from it here.
				Return m_SaleprcieAndMrpCalcPercent
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SaleprcieAndMrpCalcPercent") Then
				
					Throw New ExpressionFoundException("SaleprcieAndMrpCalcPercent")
					
				End If

				' The misspelt name is used unchanged in the field, key strings and column name;
				' correcting the spelling in only some of them would break the tracking or the
				' load.
				m_SaleprcieAndMrpCalcPercent = Value
				DirtyFields.Item("SaleprcieAndMrpCalcPercent") = "SaleprcieAndMrpCalcPercent"

				AssignmentParams.Item("@param_SaleprcieAndMrpCalcPercent") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' IsGiftVoucherProducts is a Boolean column.
	''' </summary>
	Public Property IsGiftVoucherProducts() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_IsGiftVoucherProducts
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_IsGiftVoucherProducts") Then
				
					Throw New ExpressionFoundException("IsGiftVoucherProducts")
					
				End If

				' The flag is stored without changing GiftCard or GiftVoucherDenomination.
				m_IsGiftVoucherProducts = Value
				DirtyFields.Item("IsGiftVoucherProducts") = "IsGiftVoucherProducts"

				AssignmentParams.Item("@param_IsGiftVoucherProducts") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AcceptRange4SerialNumber is a Boolean. A null column leaves False.
	''' </summary>
	Public Property AcceptRange4SerialNumber() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_AcceptRange4SerialNumber
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AcceptRange4SerialNumber") Then
				
					Throw New ExpressionFoundException("AcceptRange4SerialNumber")
					
				End If

				' The flag is stored on its own; no serial numbers are checked here.
				m_AcceptRange4SerialNumber = Value
				DirtyFields.Item("AcceptRange4SerialNumber") = "AcceptRange4SerialNumber"

				AssignmentParams.Item("@param_AcceptRange4SerialNumber") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' GiftVoucherDenomination is an Integer, so fractional denominations cannot be stored.
	''' </summary>
	Public Property GiftVoucherDenomination() As Integer

		Get

			If Not Me.IsAffected Then
				' The denomination reads 0 when unset.
				Return m_GiftVoucherDenomination
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_GiftVoucherDenomination") Then
				
					Throw New ExpressionFoundException("GiftVoucherDenomination")
					
				End If

				' Any Integer is accepted, zero and negative values included.
				m_GiftVoucherDenomination = Value
				DirtyFields.Item("GiftVoucherDenomination") = "GiftVoucherDenomination"

				AssignmentParams.Item("@param_GiftVoucherDenomination") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Subclasscode is a String column; its lower-case "code" must match exactly in reflection
	''' lookups.
	''' </summary>
	Public Property Subclasscode() As String

		Get

			If Not Me.IsAffected Then
				' The text is returned as loaded, independent of CategoryCode and SubCategory.
				Return m_Subclasscode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Subclasscode") Then
				
					Throw New ExpressionFoundException("Subclasscode")
					
				End If

				' Any text is accepted and queued.
				m_Subclasscode = Value
				DirtyFields.Item("Subclasscode") = "Subclasscode"

				AssignmentParams.Item("@param_Subclasscode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BarCodeFromWeighingMachine is a Boolean column.
	''' </summary>
	Public Property BarCodeFromWeighingMachine() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_BarCodeFromWeighingMachine
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BarCodeFromWeighingMachine") Then
				
					Throw New ExpressionFoundException("BarCodeFromWeighingMachine")
					
				End If

				' The flag is stored without reference to AcceptWMQty.
				m_BarCodeFromWeighingMachine = Value
				DirtyFields.Item("BarCodeFromWeighingMachine") = "BarCodeFromWeighingMachine"

				AssignmentParams.Item("@param_BarCodeFromWeighingMachine") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CheckCostInReturn is an Integer, while the similarly named DoNotCheckCostInBill is a
	''' Boolean.
	''' </summary>
	Public Property CheckCostInReturn() As Integer

		Get

			If Not Me.IsAffected Then
				' The value is returned as a whole number and is not treated as a flag here.
				Return m_CheckCostInReturn
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CheckCostInReturn") Then
				
					Throw New ExpressionFoundException("CheckCostInReturn")
					
				End If

				' Any Integer is stored, so values other than 0 and 1 survive.
				m_CheckCostInReturn = Value
				DirtyFields.Item("CheckCostInReturn") = "CheckCostInReturn"

				AssignmentParams.Item("@param_CheckCostInReturn") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' FrequentSaleProduct is a Boolean. A null column leaves False.
	''' </summary>
	Public Property FrequentSaleProduct() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_FrequentSaleProduct
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_FrequentSaleProduct") Then
				
					Throw New ExpressionFoundException("FrequentSaleProduct")
					
				End If

				' The flag is stored on its own.
				m_FrequentSaleProduct = Value
				DirtyFields.Item("FrequentSaleProduct") = "FrequentSaleProduct"

				AssignmentParams.Item("@param_FrequentSaleProduct") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' RateType is an Integer column.
	''' </summary>
	Public Property RateType() As Integer

		Get

			If Not Me.IsAffected Then
				' RateType reads 0 when unset.
				Return m_RateType
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_RateType") Then
				
					Throw New ExpressionFoundException("RateType")
					
				End If

				' Setting RateType leaves RateGroupCode unchanged.
				m_RateType = Value
				DirtyFields.Item("RateType") = "RateType"

				AssignmentParams.Item("@param_RateType") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TouchscreenName is a String. A null column reads Nothing.
	''' </summary>
	Public Property TouchscreenName() As String

		Get

			If Not Me.IsAffected Then
				' The name is returned as loaded and is independent of ProductName.
				Return m_TouchscreenName
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TouchscreenName") Then
				
					Throw New ExpressionFoundException("TouchscreenName")
					
				End If

				' Any text is accepted; no length limit is checked here.
				m_TouchscreenName = Value
				DirtyFields.Item("TouchscreenName") = "TouchscreenName"

				AssignmentParams.Item("@param_TouchscreenName") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' FreeType is an Integer, separate from FreeScheme.
	''' </summary>
	Public Property FreeType() As Integer

		Get

			If Not Me.IsAffected Then
				' FreeType reads 0 when unset.
				Return m_FreeType
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_FreeType") Then
				
					Throw New ExpressionFoundException("FreeType")
					
				End If

				' Setting the type does not switch FreeScheme on or off.
				m_FreeType = Value
				DirtyFields.Item("FreeType") = "FreeType"

				AssignmentParams.Item("@param_FreeType") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' LooseQtyasNewBatch is a Boolean column.
	''' </summary>
	Public Property LooseQtyasNewBatch() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_LooseQtyasNewBatch
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_LooseQtyasNewBatch") Then
				
					Throw New ExpressionFoundException("LooseQtyasNewBatch")
					
				End If

				' The flag is stored without creating any batch.
				m_LooseQtyasNewBatch = Value
				DirtyFields.Item("LooseQtyasNewBatch") = "LooseQtyasNewBatch"

				AssignmentParams.Item("@param_LooseQtyasNewBatch") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AllowSlabBilling is a Boolean. A null column leaves False.
	''' </summary>
	Public Property AllowSlabBilling() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_AllowSlabBilling
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AllowSlabBilling") Then
				
					Throw New ExpressionFoundException("AllowSlabBilling")
					
				End If

				' The flag is stored on its own.
				m_AllowSlabBilling = Value
				DirtyFields.Item("AllowSlabBilling") = "AllowSlabBilling"

				AssignmentParams.Item("@param_AllowSlabBilling") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ProductTypeForProduction is an Integer, separate from ProductType.
	''' </summary>
	Public Property ProductTypeForProduction() As Integer

		Get

			If Not Me.IsAffected Then
				' The value reads 0 when unset, independent of ProductType.
				Return m_ProductTypeForProduction
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ProductTypeForProduction") Then
				
					Throw New ExpressionFoundException("ProductTypeForProduction")
					
				End If

				' Setting this leaves ProductType unchanged.
				m_ProductTypeForProduction = Value
				DirtyFields.Item("ProductTypeForProduction") = "ProductTypeForProduction"

				AssignmentParams.Item("@param_ProductTypeForProduction") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' RecipeCode is an Integer column.
	''' </summary>
	Public Property RecipeCode() As Integer

		Get

			If Not Me.IsAffected Then
				' RecipeCode reads 0 when unset.
				Return m_RecipeCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_RecipeCode") Then
				
					Throw New ExpressionFoundException("RecipeCode")
					
				End If

				' Any Integer is stored without a check that the recipe exists.
				m_RecipeCode = Value
				DirtyFields.Item("RecipeCode") = "RecipeCode"

				AssignmentParams.Item("@param_RecipeCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DefaultUnitType is an Integer. It reads 0 when unset.
	''' </summary>
	Public Property DefaultUnitType() As Integer

		Get

			If Not Me.IsAffected Then
				' DefaultUnitType reads 0 when unset.
				Return m_DefaultUnitType
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DefaultUnitType") Then
				
					Throw New ExpressionFoundException("DefaultUnitType")
					
				End If

				' Setting it does not change UnitOfMeasure or any of the UOM columns.
				m_DefaultUnitType = Value
				DirtyFields.Item("DefaultUnitType") = "DefaultUnitType"

				AssignmentParams.Item("@param_DefaultUnitType") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' PIstatus is an Integer; its mixed case must match exactly in reflection lookups.
	''' </summary>
	Public Property PIstatus() As Integer

		Get

			If Not Me.IsAffected Then
				' PIstatus reads 0 when unset.
				Return m_PIstatus
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_PIstatus") Then
				
					Throw New ExpressionFoundException("PIstatus")
					
				End If

				' Setting the status does not update LastPiConfirmedDate.
				m_PIstatus = Value
				DirtyFields.Item("PIstatus") = "PIstatus"

				AssignmentParams.Item("@param_PIstatus") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' LastPiConfirmedDate is a DateTime and is not tied to PIstatus here.
	''' </summary>
	Public Property LastPiConfirmedDate() As DateTime

		Get

			If Not Me.IsAffected Then
				' DateTime.MinValue here means no confirmation date was loaded or set.
				Return m_LastPiConfirmedDate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As DateTime)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_LastPiConfirmedDate") Then
				
					Throw New ExpressionFoundException("LastPiConfirmedDate")
					
				End If

				' Any DateTime is stored regardless of PIstatus.
				m_LastPiConfirmedDate = Value
				DirtyFields.Item("LastPiConfirmedDate") = "LastPiConfirmedDate"

				AssignmentParams.Item("@param_LastPiConfirmedDate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' BarCodeDesign is a String column.
	''' </summary>
	Public Property BarCodeDesign() As String

		Get

			If Not Me.IsAffected Then
				' The design text is returned as loaded.
				Return m_BarCodeDesign
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_BarCodeDesign") Then
				
					Throw New ExpressionFoundException("BarCodeDesign")
					
				End If

				' Any text is accepted; no barcode format is checked.
				m_BarCodeDesign = Value
				DirtyFields.Item("BarCodeDesign") = "BarCodeDesign"

				AssignmentParams.Item("@param_BarCodeDesign") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AcceptRemarksInBill is a Boolean. A null column leaves False.
	''' </summary>
	Public Property AcceptRemarksInBill() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_AcceptRemarksInBill
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AcceptRemarksInBill") Then
				
					Throw New ExpressionFoundException("AcceptRemarksInBill")
					
				End If

				' The flag is stored on its own; Remarks is not touched.
				m_AcceptRemarksInBill = Value
				DirtyFields.Item("AcceptRemarksInBill") = "AcceptRemarksInBill"

				AssignmentParams.Item("@param_AcceptRemarksInBill") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Classification is an Integer column.
	''' </summary>
	Public Property Classification() As Integer

		Get

			If Not Me.IsAffected Then
				' Classification reads 0 when unset.
				Return m_Classification
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Classification") Then
				
					Throw New ExpressionFoundException("Classification")
					
				End If

				' Any Integer is accepted and queued.
				m_Classification = Value
				DirtyFields.Item("Classification") = "Classification"

				AssignmentParams.Item("@param_Classification") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TimeSlot is an Integer, not a DateTime.
	''' </summary>
	Public Property TimeSlot() As Integer

		Get

			If Not Me.IsAffected Then
				' TimeSlot comes back as a whole number, not as a time of day.
				Return m_TimeSlot
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TimeSlot") Then
				
					Throw New ExpressionFoundException("TimeSlot")
					
				End If

				' Any Integer is stored; nothing checks it against OrderTime.
				m_TimeSlot = Value
				DirtyFields.Item("TimeSlot") = "TimeSlot"

				AssignmentParams.Item("@param_TimeSlot") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' IsBundle is a Boolean column.
	''' </summary>
	Public Property IsBundle() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_IsBundle
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_IsBundle") Then
				
					Throw New ExpressionFoundException("IsBundle")
					
				End If

				' The flag is stored on its own; no bundle contents are checked here.
				m_IsBundle = Value
				DirtyFields.Item("IsBundle") = "IsBundle"

				AssignmentParams.Item("@param_IsBundle") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ColorCode, GenderCode and SizeCode are independent Integer columns.
	''' </summary>
	Public Property ColorCode() As Integer

		Get

			If Not Me.IsAffected Then
				' ColorCode reads 0 when unset, the same as a stored code 0.
				Return m_ColorCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ColorCode") Then
				
					Throw New ExpressionFoundException("ColorCode")
					
				End If

				' Setting ColorCode leaves GenderCode and SizeCode unchanged.
				m_ColorCode = Value
				DirtyFields.Item("ColorCode") = "ColorCode"

				AssignmentParams.Item("@param_ColorCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' GenderCode is an Integer that reads 0 when unset.
	''' </summary>
	Public Property GenderCode() As Integer

		Get

			If Not Me.IsAffected Then
				' The value comes back as stored, independent of ColorCode and SizeCode.
				Return m_GenderCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_GenderCode") Then
				
					Throw New ExpressionFoundException("GenderCode")
					
				End If

				' Any Integer is accepted and queued.
				m_GenderCode = Value
				DirtyFields.Item("GenderCode") = "GenderCode"

				AssignmentParams.Item("@param_GenderCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SizeCode is an Integer, stored as given.
	''' </summary>
	Public Property SizeCode() As Integer

		Get

			If Not Me.IsAffected Then
				' SizeCode reads 0 when unset.
				Return m_SizeCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SizeCode") Then
				
					Throw New ExpressionFoundException("SizeCode")
					
				End If

				' Setting SizeCode does not change the other attribute codes.
				m_SizeCode = Value
				DirtyFields.Item("SizeCode") = "SizeCode"

				AssignmentParams.Item("@param_SizeCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' GiftCard is an Integer, while IsGiftVoucherProducts is a Boolean.
	''' </summary>
	Public Property GiftCard() As Integer

		Get

			If Not Me.IsAffected Then
				' GiftCard comes back as a whole number, unrelated to IsGiftVoucherProducts.
				Return m_GiftCard
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_GiftCard") Then
				
					Throw New ExpressionFoundException("GiftCard")
					
				End If

				' Any Integer is stored, so values other than 0 and 1 are kept.
				m_GiftCard = Value
				DirtyFields.Item("GiftCard") = "GiftCard"

				AssignmentParams.Item("@param_GiftCard") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ToonLabel is an Integer column.
	''' </summary>
	Public Property ToonLabel() As Integer

		Get

			If Not Me.IsAffected Then
				' ToonLabel reads 0 when unset.
				Return m_ToonLabel
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ToonLabel") Then
				
					Throw New ExpressionFoundException("ToonLabel")
					
				End If

				' Any Integer is accepted and queued.
				m_ToonLabel = Value
				DirtyFields.Item("ToonLabel") = "ToonLabel"

				AssignmentParams.Item("@param_ToonLabel") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' GarmentType is an Integer. It reads 0 when unset.
	''' </summary>
	Public Property GarmentType() As Integer

		Get

			If Not Me.IsAffected Then
				' The value comes back as stored; no check ties it to AgeGroup or Season.
				Return m_GarmentType
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_GarmentType") Then
				
					Throw New ExpressionFoundException("GarmentType")
					
				End If

				' Setting GarmentType leaves the other attribute codes unchanged.
				m_GarmentType = Value
				DirtyFields.Item("GarmentType") = "GarmentType"

				AssignmentParams.Item("@param_GarmentType") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AgeGroup is an Integer column.
	''' </summary>
	Public Property AgeGroup() As Integer

		Get

			If Not Me.IsAffected Then
				' AgeGroup reads 0 when unset.
				Return m_AgeGroup
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AgeGroup") Then
				
					Throw New ExpressionFoundException("AgeGroup")
					
				End If

				' Any Integer is accepted and queued.
				m_AgeGroup = Value
				DirtyFields.Item("AgeGroup") = "AgeGroup"

				AssignmentParams.Item("@param_AgeGroup") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Season is an Integer column.
	''' </summary>
	Public Property Season() As Integer

		Get

			If Not Me.IsAffected Then
				' Season reads 0 when unset.
				Return m_Season
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Season") Then
				
					Throw New ExpressionFoundException("Season")
					
				End If

				' Any Integer is stored, with no check against a list of seasons.
				m_Season = Value
				DirtyFields.Item("Season") = "Season"

				AssignmentParams.Item("@param_Season") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' DailyStockEntry is a Boolean. A null column leaves False.
	''' </summary>
	Public Property DailyStockEntry() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_DailyStockEntry
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_DailyStockEntry") Then
				
					Throw New ExpressionFoundException("DailyStockEntry")
					
				End If

				' The flag is stored on its own; no stock entry is created here.
				m_DailyStockEntry = Value
				DirtyFields.Item("DailyStockEntry") = "DailyStockEntry"

				AssignmentParams.Item("@param_DailyStockEntry") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ModifierApplicable is a Boolean, separate from the Integer ModifierType.
	''' </summary>
	Public Property ModifierApplicable() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_ModifierApplicable
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ModifierApplicable") Then
				
					Throw New ExpressionFoundException("ModifierApplicable")
					
				End If

				' Setting the flag does not change ModifierType.
				m_ModifierApplicable = Value
				DirtyFields.Item("ModifierApplicable") = "ModifierApplicable"

				AssignmentParams.Item("@param_ModifierApplicable") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ModifierType is an Integer column.
	''' </summary>
	Public Property ModifierType() As Integer

		Get

			If Not Me.IsAffected Then
				' ModifierType reads 0 when unset.
				Return m_ModifierType
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ModifierType") Then
				
					Throw New ExpressionFoundException("ModifierType")
					
				End If

				' Any Integer is stored, whether or not ModifierApplicable is true.
				m_ModifierType = Value
				DirtyFields.Item("ModifierType") = "ModifierType"

				AssignmentParams.Item("@param_ModifierType") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AcceptZeroRate is an Integer, so it can hold more than two states.
	''' </summary>
	Public Property AcceptZeroRate() As Integer

		Get

			If Not Me.IsAffected Then
				' The result is a whole number, so callers must decide how values other than 0 and
				' 1 are treated.
				Return m_AcceptZeroRate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AcceptZeroRate") Then
				
					Throw New ExpressionFoundException("AcceptZeroRate")
					
				End If

				' Setting this does not change AcceptRate or SalePrice.
				m_AcceptZeroRate = Value
				DirtyFields.Item("AcceptZeroRate") = "AcceptZeroRate"

				AssignmentParams.Item("@param_AcceptZeroRate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' ExciseDutyCode is an Integer column.
	''' </summary>
	Public Property ExciseDutyCode() As Integer

		Get

			If Not Me.IsAffected Then
				' ExciseDutyCode reads 0 when unset.
				Return m_ExciseDutyCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_ExciseDutyCode") Then
				
					Throw New ExpressionFoundException("ExciseDutyCode")
					
				End If

				' Any Integer is stored without a check that the code exists.
				m_ExciseDutyCode = Value
				DirtyFields.Item("ExciseDutyCode") = "ExciseDutyCode"

				AssignmentParams.Item("@param_ExciseDutyCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' IndentProductGroupCode is an Integer, separate from ProductGroupCode.
	''' </summary>
	Public Property IndentProductGroupCode() As Integer

		Get

			If Not Me.IsAffected Then
				' The value comes back as stored, independent of ProductGroupCode.
				Return m_IndentProductGroupCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_IndentProductGroupCode") Then
				
					Throw New ExpressionFoundException("IndentProductGroupCode")
					
				End If

				' Setting it leaves ProductGroupCode unchanged.
				m_IndentProductGroupCode = Value
				DirtyFields.Item("IndentProductGroupCode") = "IndentProductGroupCode"

				AssignmentParams.Item("@param_IndentProductGroupCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' IsMultiBatch and IsSingleBatch are independent Booleans. Nothing here stops both from being
	''' true.
	''' </summary>
	Public Property IsMultiBatch() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False when the column was null on a new instance.
				Return m_IsMultiBatch
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_IsMultiBatch") Then
				
					Throw New ExpressionFoundException("IsMultiBatch")
					
				End If

				' Setting True does not set IsSingleBatch to False; each flag is written on its
				' own.
				m_IsMultiBatch = Value
				DirtyFields.Item("IsMultiBatch") = "IsMultiBatch"

				AssignmentParams.Item("@param_IsMultiBatch") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' IsSingleBatch is a Boolean, separate from the Integer SingleBatchBasedOnRate.
	''' </summary>
	Public Property IsSingleBatch() As Boolean

		Get

			If Not Me.IsAffected Then
				' Returns False on a new instance whose column was null.
				Return m_IsSingleBatch
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Boolean)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_IsSingleBatch") Then
				
					Throw New ExpressionFoundException("IsSingleBatch")
					
				End If

				' The flag is stored on its own, without touching SingleBatchBasedOnRate.
				m_IsSingleBatch = Value
				DirtyFields.Item("IsSingleBatch") = "IsSingleBatch"

				AssignmentParams.Item("@param_IsSingleBatch") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MarkUpRate1 is a Double, separate from Markup.
	''' </summary>
	Public Property MarkUpRate1() As Double

		Get

			If Not Me.IsAffected Then
				' MarkUpRate1 reads 0 when unset.
				Return m_MarkUpRate1
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MarkUpRate1") Then
				
					Throw New ExpressionFoundException("MarkUpRate1")
					
				End If

				' Setting the rate does not recompute SalePrice or Markup.
				m_MarkUpRate1 = Value
				DirtyFields.Item("MarkUpRate1") = "MarkUpRate1"

				AssignmentParams.Item("@param_MarkUpRate1") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MarkDownRate1 is a Double, separate from MarkDown.
	''' </summary>
	Public Property MarkDownRate1() As Double

		Get

			If Not Me.IsAffected Then
				' MarkDownRate1 reads 0 when unset.
				Return m_MarkDownRate1
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MarkDownRate1") Then
				
					Throw New ExpressionFoundException("MarkDownRate1")
					
				End If

				' Any Double is accepted, negative rates included.
				m_MarkDownRate1 = Value
				DirtyFields.Item("MarkDownRate1") = "MarkDownRate1"

				AssignmentParams.Item("@param_MarkDownRate1") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MarkUpRate2 is a Double column.
	''' </summary>
	Public Property MarkUpRate2() As Double

		Get

			If Not Me.IsAffected Then
				' MarkUpRate2 is returned as stored, independent of MarkUpRate1.
				Return m_MarkUpRate2
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MarkUpRate2") Then
				
					Throw New ExpressionFoundException("MarkUpRate2")
					
				End If

				' Setting this rate leaves MarkUpRate1 unchanged.
				m_MarkUpRate2 = Value
				DirtyFields.Item("MarkUpRate2") = "MarkUpRate2"

				AssignmentParams.Item("@param_MarkUpRate2") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MarkDownRate2 is a Double column.
	''' </summary>
	Public Property MarkDownRate2() As Double

		Get

			If Not Me.IsAffected Then
				' MarkDownRate2 reads 0 when unset.
				Return m_MarkDownRate2
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MarkDownRate2") Then
				
					Throw New ExpressionFoundException("MarkDownRate2")
					
				End If

				' Any Double is accepted and queued.
				m_MarkDownRate2 = Value
				DirtyFields.Item("MarkDownRate2") = "MarkDownRate2"

				AssignmentParams.Item("@param_MarkDownRate2") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Yield is a Double. It has no range check.
	''' </summary>
	Public Property Yield() As Double

		Get

			If Not Me.IsAffected Then
				' Yield comes back as stored; no quantity is scaled by it here.
				Return m_Yield
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Yield") Then
				
					Throw New ExpressionFoundException("Yield")
					
				End If

				' Zero and negative yields are accepted as they are.
				m_Yield = Value
				DirtyFields.Item("Yield") = "Yield"

				AssignmentParams.Item("@param_Yield") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' RefProductCode is an Integer. This class does not check that it names an existing
	''' ProductCode.
	''' </summary>
	Public Property RefProductCode() As Integer

		Get

			If Not Me.IsAffected Then
				' RefProductCode reads 0 when unset, the same as a stored reference to code 0.
				Return m_RefProductCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_RefProductCode") Then
				
					Throw New ExpressionFoundException("RefProductCode")
					
				End If

				' A value equal to this product's own ProductCode is accepted.
				m_RefProductCode = Value
				DirtyFields.Item("RefProductCode") = "RefProductCode"

				AssignmentParams.Item("@param_RefProductCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' Volume is a Double, kept apart from Weight.
	''' </summary>
	Public Property Volume() As Double

		Get

			If Not Me.IsAffected Then
				' Volume reads 0 when unset, independent of Weight.
				Return m_Volume
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Double)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_Volume") Then
				
					Throw New ExpressionFoundException("Volume")
					
				End If

				' Any Double is accepted, negative values included.
				m_Volume = Value
				DirtyFields.Item("Volume") = "Volume"

				AssignmentParams.Item("@param_Volume") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' MeasurementID is an Integer; its upper-case "ID" must match exactly in reflection lookups.
	''' </summary>
	Public Property MeasurementID() As Integer

		Get

			If Not Me.IsAffected Then
				' MeasurementID reads 0 when unset.
				Return m_MeasurementID
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_MeasurementID") Then
				
					Throw New ExpressionFoundException("MeasurementID")
					
				End If

				' Setting it does not change UnitOfMeasure or any UOM column.
				m_MeasurementID = Value
				DirtyFields.Item("MeasurementID") = "MeasurementID"

				AssignmentParams.Item("@param_MeasurementID") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' CountryCode is an Integer column.
	''' </summary>
	Public Property CountryCode() As Integer

		Get

			If Not Me.IsAffected Then
				' CountryCode reads 0 when unset.
				Return m_CountryCode
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_CountryCode") Then
				
					Throw New ExpressionFoundException("CountryCode")
					
				End If

				' Any Integer is stored without a check that the country exists.
				m_CountryCode = Value
				DirtyFields.Item("CountryCode") = "CountryCode"

				AssignmentParams.Item("@param_CountryCode") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' AcceptWMQty is an Integer column.
	''' </summary>
	Public Property AcceptWMQty() As Integer

		Get

			If Not Me.IsAffected Then
				' AcceptWMQty comes back as a whole number, not a Boolean.
				Return m_AcceptWMQty
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_AcceptWMQty") Then
				
					Throw New ExpressionFoundException("AcceptWMQty")
					
				End If

				' Any Integer is stored, independent of BarCodeFromWeighingMachine.
				m_AcceptWMQty = Value
				DirtyFields.Item("AcceptWMQty") = "AcceptWMQty"

				AssignmentParams.Item("@param_AcceptWMQty") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' SingleBatchBasedOnRate is an Integer, not a Boolean.
	''' </summary>
	Public Property SingleBatchBasedOnRate() As Integer

		Get

			If Not Me.IsAffected Then
				' The value comes back as a whole number, so callers must decide how values other
				' than 0 and 1 count.
				Return m_SingleBatchBasedOnRate
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As Integer)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_SingleBatchBasedOnRate") Then
				
					Throw New ExpressionFoundException("SingleBatchBasedOnRate")
					
				End If

				' Setting this leaves IsSingleBatch unchanged.
				m_SingleBatchBasedOnRate = Value
				DirtyFields.Item("SingleBatchBasedOnRate") = "SingleBatchBasedOnRate"

				AssignmentParams.Item("@param_SingleBatchBasedOnRate") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property


	''' <summary>
	''' TenderNo is a String, so it may hold non-numeric text.
	''' </summary>
	Public Property TenderNo() As String

		Get

			If Not Me.IsAffected Then
				' TenderNo is text, so a tender number with letters or leading zeros is kept as
				' given.
				Return m_TenderNo
			Else
				Throw New NoCurrentProductException
			End If
			
		End Get
	
		Set(ByVal Value As String)

			If Not Me.IsAffected Then
			
				If ExpressionParams.ContainsKey("@param_TenderNo") Then
				
					Throw New ExpressionFoundException("TenderNo")
					
				End If

				' Any text is accepted and queued.
				m_TenderNo = Value
				DirtyFields.Item("TenderNo") = "TenderNo"

				AssignmentParams.Item("@param_TenderNo") = Value
			Else
				Throw New NoCurrentProductException
			End If
			
		End Set

	End Property

	''' <summary>
	''' Strength1 to Strength5 are five String columns, each with its own field, key and loader
	''' line, and the same guard and tracking as every other property.
	''' </summary>
	Public Property Strength1() As String
		Get
			If Not Me.IsAffected Then
				' The text is returned as loaded, untrimmed; ProductStrengthCode is not consulted.
				Return m_Strength1
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Strength1") Then
					Throw New ExpressionFoundException("Strength1")
				End If
				' Setting Strength1 leaves the other four strengths unchanged.
				m_Strength1 = Value
				DirtyFields.Item("Strength1") = "Strength1"
				AssignmentParams.Item("@param_Strength1") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' Strength2 works like Strength1 with its own field and keys.
	''' </summary>
	Public Property Strength2() As String
		Get
			If Not Me.IsAffected Then
				Return m_Strength2
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Strength2") Then
					Throw New ExpressionFoundException("Strength2")
				End If
				' Any text, including an empty string, is accepted and queued.
				m_Strength2 = Value
				DirtyFields.Item("Strength2") = "Strength2"
				AssignmentParams.Item("@param_Strength2") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' Strength3 works like the other strength columns with its own field and keys.
	''' </summary>
	Public Property Strength3() As String
		Get
			If Not Me.IsAffected Then
				Return m_Strength3
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Strength3") Then
					Throw New ExpressionFoundException("Strength3")
				End If
				' The value is queued under "@param_Strength3" only.
				m_Strength3 = Value
				DirtyFields.Item("Strength3") = "Strength3"
				AssignmentParams.Item("@param_Strength3") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' Strength4 works like the other strength columns.
	''' </summary>
	Public Property Strength4() As String
		Get
			If Not Me.IsAffected Then
				Return m_Strength4
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Strength4") Then
					Throw New ExpressionFoundException("Strength4")
				End If
				' Setting Strength4 does not touch IngredientCode4, even though the two are
				' numbered alike.
				m_Strength4 = Value
				DirtyFields.Item("Strength4") = "Strength4"
				AssignmentParams.Item("@param_Strength4") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' Strength5 is the last of the five strength columns and works like the others.
	''' </summary>
	Public Property Strength5() As String
		Get
			If Not Me.IsAffected Then
				Return m_Strength5
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_Strength5") Then
					Throw New ExpressionFoundException("Strength5")
				End If
				' Any text is accepted and queued.
				m_Strength5 = Value
				DirtyFields.Item("Strength5") = "Strength5"
				AssignmentParams.Item("@param_Strength5") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' IngredientCode1 to IngredientCode5 are five Integer columns with the same guard, expression
	''' check and tracking as the other properties.
	''' </summary>
	Public Property IngredientCode1() As Integer
		Get
			If Not Me.IsAffected Then
				' The code reads 0 when unset, the same as a stored code 0.
				Return m_IngredientCode1
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IngredientCode1") Then
					Throw New ExpressionFoundException("IngredientCode1")
				End If
				' Any Integer is stored without a check that the ingredient exists.
				m_IngredientCode1 = Value
				DirtyFields.Item("IngredientCode1") = "IngredientCode1"
				AssignmentParams.Item("@param_IngredientCode1") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' IngredientCode2 works like IngredientCode1 with its own field and keys.
	''' </summary>
	Public Property IngredientCode2() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_IngredientCode2
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IngredientCode2") Then
					Throw New ExpressionFoundException("IngredientCode2")
				End If
				' Setting IngredientCode2 leaves the other ingredient codes unchanged.
				m_IngredientCode2 = Value
				DirtyFields.Item("IngredientCode2") = "IngredientCode2"
				AssignmentParams.Item("@param_IngredientCode2") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' IngredientCode3 works like the other ingredient codes.
	''' </summary>
	Public Property IngredientCode3() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_IngredientCode3
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IngredientCode3") Then
					Throw New ExpressionFoundException("IngredientCode3")
				End If
				' The value is queued under "@param_IngredientCode3" only.
				m_IngredientCode3 = Value
				DirtyFields.Item("IngredientCode3") = "IngredientCode3"
				AssignmentParams.Item("@param_IngredientCode3") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' IngredientCode4 works like the other ingredient codes.
	''' </summary>
	Public Property IngredientCode4() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_IngredientCode4
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IngredientCode4") Then
					Throw New ExpressionFoundException("IngredientCode4")
				End If
				' Any Integer is accepted and queued.
				m_IngredientCode4 = Value
				DirtyFields.Item("IngredientCode4") = "IngredientCode4"
				AssignmentParams.Item("@param_IngredientCode4") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' IngredientCode5 is the last of the five ingredient codes.
	''' </summary>
	Public Property IngredientCode5() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_IngredientCode5
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_IngredientCode5") Then
					Throw New ExpressionFoundException("IngredientCode5")
				End If
				' Setting IngredientCode5 does not change Strength5.
				m_IngredientCode5 = Value
				DirtyFields.Item("IngredientCode5") = "IngredientCode5"
				AssignmentParams.Item("@param_IngredientCode5") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' OrderType is an Integer column, unrelated in this class to TempOrderNo or OrderQuantity.
	''' </summary>
	Public Property OrderType() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_OrderType
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_OrderType") Then
					Throw New ExpressionFoundException("OrderType")
				End If
				' Any Integer is stored and queued.
				m_OrderType = Value
				DirtyFields.Item("OrderType") = "OrderType"
				AssignmentParams.Item("@param_OrderType") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' StockUOM is the first of six Integer unit-of-measure columns; each is read and set
	''' separately.
	''' </summary>
	Public Property StockUOM() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_StockUOM
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_StockUOM") Then
					Throw New ExpressionFoundException("StockUOM")
				End If
				' Setting StockUOM does not convert TotalStock or any other quantity.
				m_StockUOM = Value
				DirtyFields.Item("StockUOM") = "StockUOM"
				AssignmentParams.Item("@param_StockUOM") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' PriceUOM is an Integer column separate from StockUOM.
	''' </summary>
	Public Property PriceUOM() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_PriceUOM
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_PriceUOM") Then
					Throw New ExpressionFoundException("PriceUOM")
				End If
				' Changing the price unit leaves SalePrice and PurchasePrice as they are.
				m_PriceUOM = Value
				DirtyFields.Item("PriceUOM") = "PriceUOM"
				AssignmentParams.Item("@param_PriceUOM") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' DefaultSaleUOM is an Integer column with the same guard and tracking as the others.
	''' </summary>
	Public Property DefaultSaleUOM() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_DefaultSaleUOM
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_DefaultSaleUOM") Then
					Throw New ExpressionFoundException("DefaultSaleUOM")
				End If
				' Any Integer is stored without a check against StockUOM.
				m_DefaultSaleUOM = Value
				DirtyFields.Item("DefaultSaleUOM") = "DefaultSaleUOM"
				AssignmentParams.Item("@param_DefaultSaleUOM") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' DefaultPurchaseUOM is an Integer column separate from DefaultSaleUOM.
	''' </summary>
	Public Property DefaultPurchaseUOM() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_DefaultPurchaseUOM
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_DefaultPurchaseUOM") Then
					Throw New ExpressionFoundException("DefaultPurchaseUOM")
				End If
				' Setting it leaves PurchaseUnit unchanged.
				m_DefaultPurchaseUOM = Value
				DirtyFields.Item("DefaultPurchaseUOM") = "DefaultPurchaseUOM"
				AssignmentParams.Item("@param_DefaultPurchaseUOM") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' ReportingUOM is an Integer column with its own field and keys.
	''' </summary>
	Public Property ReportingUOM() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_ReportingUOM
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReportingUOM") Then
					Throw New ExpressionFoundException("ReportingUOM")
				End If
				' Any Integer is accepted and queued.
				m_ReportingUOM = Value
				DirtyFields.Item("ReportingUOM") = "ReportingUOM"
				AssignmentParams.Item("@param_ReportingUOM") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' LastPurchasedUOM is an Integer column that this class never fills automatically.
	''' </summary>
	Public Property LastPurchasedUOM() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_LastPurchasedUOM
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_LastPurchasedUOM") Then
					Throw New ExpressionFoundException("LastPurchasedUOM")
				End If
				' The value is stored as given and is not compared with DefaultPurchaseUOM.
				m_LastPurchasedUOM = Value
				DirtyFields.Item("LastPurchasedUOM") = "LastPurchasedUOM"
				AssignmentParams.Item("@param_LastPurchasedUOM") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' TreatmentCodes is a String column; any list of codes inside it is kept as one text.
	''' </summary>
	Public Property TreatmentCodes() As String
		Get
			If Not Me.IsAffected Then
				Return m_TreatmentCodes
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_TreatmentCodes") Then
					Throw New ExpressionFoundException("TreatmentCodes")
				End If
				' The whole text is replaced on each set; no code is added or removed
				' individually.
				m_TreatmentCodes = Value
				DirtyFields.Item("TreatmentCodes") = "TreatmentCodes"
				AssignmentParams.Item("@param_TreatmentCodes") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' InsuranceType is an Integer column.
	''' </summary>
	Public Property InsuranceType() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_InsuranceType
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_InsuranceType") Then
					Throw New ExpressionFoundException("InsuranceType")
				End If
				' Any Integer is stored without a check against CoverageGroupCodes.
				m_InsuranceType = Value
				DirtyFields.Item("InsuranceType") = "InsuranceType"
				AssignmentParams.Item("@param_InsuranceType") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' CoverageGroupCodes is a String column that this class neither splits nor checks.
	''' </summary>
	Public Property CoverageGroupCodes() As String
		Get
			If Not Me.IsAffected Then
				Return m_CoverageGroupCodes
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_CoverageGroupCodes") Then
					Throw New ExpressionFoundException("CoverageGroupCodes")
				End If
				' The whole text is replaced and queued as given.
				m_CoverageGroupCodes = Value
				DirtyFields.Item("CoverageGroupCodes") = "CoverageGroupCodes"
				AssignmentParams.Item("@param_CoverageGroupCodes") = Value
			Else
				Throw New NoCurrentProductException
			End If
		End Set
	End Property

	''' <summary>
	''' MultipleUOM is an Integer column, the last property in the class, and follows the same guard
	''' and tracking pattern.
	''' </summary>
	Public Property MultipleUOM() As Integer
		Get
			' The guard here is the same one every getter uses, so a refused read throws before
			' the field is touched.
			If Not Me.IsAffected Then
				Return m_MultipleUOM
			Else
				Throw New NoCurrentProductException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If ExpressionParams.ContainsKey("@param_MultipleUOM") Then
					Throw New ExpressionFoundException("MultipleUOM")
				End If
				' Any Integer is stored, so values other than 0 and 1 are kept.
				m_MultipleUOM = Value
				DirtyFields.Item("MultipleUOM") = "MultipleUOM"
				AssignmentParams.Item("@param_MultipleUOM") = Value
			Else
				' Reaching this line means IsAffected was true, so MultipleUOM was not changed.
				Throw New NoCurrentProductException
			End If
		End Set
	End Property


	''' <summary>
	''' This overload binds the record to a connection without loading a row. Transaction may be
	''' omitted, and Nothing is then passed to the base constructor.
	''' </summary>
	Protected Sub New (ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

		' The base constructor runs first, so Table is still unset while the base constructor
		' runs, and any work it does there cannot see "Products".
		MyBase.New(Connection, Transaction)
		' Table names the database table these columns belong to. Both constructors set it after
		' the base constructor returns.
		Table = "Products"
	
	End Sub


	''' <summary>
	''' This overload passes Condition and IsLockRequired on to the base constructor together with
	''' the connection and optional transaction. IsLockRequired defaults to False when omitted.
	''' </summary>
	Protected Sub New (ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

		' Condition is passed on unchanged; its meaning and any lock taken for IsLockRequired are
		' handled by the base constructor.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' This is the same table name as the other constructor. Both must change together if the
		' table is renamed.
		Table = "Products"
	
	End Sub


	''' <summary>
	''' This copies the current row of Reader into the backing fields. The caller must already have
	''' positioned the reader on a row with Read. It writes the m_ fields directly and never touches
	''' DirtyFields or AssignmentParams, so loading a row marks nothing as changed. Every column
	''' listed below must be present in the result set: GetOrdinal throws IndexOutOfRangeException
	''' for a name it cannot find, and the load stops at that column.
	''' </summary>
	Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
	
		' Any failure part way through leaves the fields read so far already updated. The fields
		' after the failing column keep their previous values.
		Try
			' A database null leaves the field untouched instead of clearing it. On a new instance
			' the field keeps its type default: 0, False, Nothing or DateTime.MinValue. If the
			' same instance loads a second row, a null column keeps the first row's value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
		
				' GetValue returns Object, and the assignment converts it to the field type at run
				' time. A column value outside the Integer range of -2,147,483,648 to
				' 2,147,483,647 throws OverflowException instead of truncating.
				m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
			End If		
		
			' Each column is found by name, so its position in the result set does not matter, and
			' extra columns not listed here are ignored.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductName")) Then
		
				' String fields receive the text as is. A null column leaves Nothing on a new
				' instance, so callers reading ProductName must allow for Nothing.
				m_ProductName = Reader.GetValue(Reader.GetOrdinal("ProductName"))
			End If		
		
			' GetOrdinal is called twice for each column, once for the null test and once for the
			' read, and both calls use the same name literal.
			If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
		
				m_DivisionCode = Reader.GetValue(Reader.GetOrdinal("DivisionCode"))
			End If		
		
			' A String field converts a non-text column to its text form, so an integer 42 would
			' load as "42".
			If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
		
				m_ManufacturerCode = Reader.GetValue(Reader.GetOrdinal("ManufacturerCode"))
			End If		
		
			' The null test and the read refer to the same column, so a value that is null is
			' never passed to the conversion.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
		
				m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
			End If		
		
			' The text is copied as a whole; no part of it is split or trimmed.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateSupplierCodes")) Then
		
				m_AlternateSupplierCodes = Reader.GetValue(Reader.GetOrdinal("AlternateSupplierCodes"))
			End If		
		
			' The value is read as text, so leading zeros stored in the column survive the load.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AlternateProductCode")) Then
		
				m_AlternateProductCode = Reader.GetValue(Reader.GetOrdinal("AlternateProductCode"))
			End If		
		
			' An integer column within range loads exactly; a bigger number fails here and stops
			' the load at this column.
			If Not Reader.IsDBNull(Reader.GetOrdinal("UniversalProductCode")) Then
		
				m_UniversalProductCode = Reader.GetValue(Reader.GetOrdinal("UniversalProductCode"))
			End If		
		
			' A decimal column would be rounded to a whole number by the conversion, with halves
			' going to the even neighbour, so 2.5 loads as 2 and 3.5 as 4.
			If Not Reader.IsDBNull(Reader.GetOrdinal("BookProductCode")) Then
		
				m_BookProductCode = Reader.GetValue(Reader.GetOrdinal("BookProductCode"))
			End If		
		
			' OldCode is read as text exactly as stored.
			If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
		
				m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProtectedProducts")) Then
		
				' Boolean fields take the database value through a run-time conversion. A numeric
				' column loads as True for any non-zero value.
				m_ProtectedProducts = Reader.GetValue(Reader.GetOrdinal("ProtectedProducts"))
			End If		
		
			' ProductFullName is loaded separately from ProductName; a null here leaves this field
			' alone even if ProductName was filled.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductFullName")) Then
		
				m_ProductFullName = Reader.GetValue(Reader.GetOrdinal("ProductFullName"))
			End If		
		
			' UnitOfMeasure is converted to Integer; a text column that does not hold a number
			' fails with InvalidCastException.
			If Not Reader.IsDBNull(Reader.GetOrdinal("UnitOfMeasure")) Then
		
				m_UnitOfMeasure = Reader.GetValue(Reader.GetOrdinal("UnitOfMeasure"))
			End If		
		
			' UnitDescription is read as text with no link to the code loaded just before it.
			If Not Reader.IsDBNull(Reader.GetOrdinal("UnitDescription")) Then
		
				m_UnitDescription = Reader.GetValue(Reader.GetOrdinal("UnitDescription"))
			End If		
		
			' BulkDescription keeps its previous value when the column is null, as every field in
			' this method does.
			If Not Reader.IsDBNull(Reader.GetOrdinal("BulkDescription")) Then
		
				m_BulkDescription = Reader.GetValue(Reader.GetOrdinal("BulkDescription"))
			End If		
		
			' BarCodeDescription is read as text, untrimmed.
			If Not Reader.IsDBNull(Reader.GetOrdinal("BarCodeDescription")) Then
		
				m_BarCodeDescription = Reader.GetValue(Reader.GetOrdinal("BarCodeDescription"))
			End If		
		
			' PackageInformation is loaded independently of LpPackageInformation further down.
			If Not Reader.IsDBNull(Reader.GetOrdinal("PackageInformation")) Then
		
				m_PackageInformation = Reader.GetValue(Reader.GetOrdinal("PackageInformation"))
			End If		
		
			' PackageId converts to Integer with the same range limits as ProductCode.
			If Not Reader.IsDBNull(Reader.GetOrdinal("PackageId")) Then
		
				m_PackageId = Reader.GetValue(Reader.GetOrdinal("PackageId"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Weight")) Then
		
				' Double fields accept decimal, float or integer columns. A decimal such as 12.10
				' is stored as the nearest Double, so comparing loaded money values for exact
				' equality can fail.
				m_Weight = Reader.GetValue(Reader.GetOrdinal("Weight"))
			End If		
		
			' AllowFractions is a Boolean; a bit column arrives as a Boolean and needs no numeric
			' conversion.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllowFractions")) Then
		
				m_AllowFractions = Reader.GetValue(Reader.GetOrdinal("AllowFractions"))
			End If		
		
			' MinimumStockLevel converts to Double; an Integer column loads exactly for any value
			' in the Integer range.
			If Not Reader.IsDBNull(Reader.GetOrdinal("MinimumStockLevel")) Then
		
				m_MinimumStockLevel = Reader.GetValue(Reader.GetOrdinal("MinimumStockLevel"))
			End If		
		
			' MaximumStockLevel is loaded without comparing it with the minimum read just before.
			If Not Reader.IsDBNull(Reader.GetOrdinal("MaximumStockLevel")) Then
		
				m_MaximumStockLevel = Reader.GetValue(Reader.GetOrdinal("MaximumStockLevel"))
			End If		
		
			' ReorderLevel converts to Double like the other stock levels.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReorderLevel")) Then
		
				m_ReorderLevel = Reader.GetValue(Reader.GetOrdinal("ReorderLevel"))
			End If		
		
			' MinMaxRatio is read as stored; no ratio is computed during the load.
			If Not Reader.IsDBNull(Reader.GetOrdinal("MinMaxRatio")) Then
		
				m_MinMaxRatio = Reader.GetValue(Reader.GetOrdinal("MinMaxRatio"))
			End If		
		
			' AutoMinMaxRatio is loaded independently of MinMaxRatio.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AutoMinMaxRatio")) Then
		
				m_AutoMinMaxRatio = Reader.GetValue(Reader.GetOrdinal("AutoMinMaxRatio"))
			End If		
		
			' ScheduleCode converts to Integer; a decimal column would be rounded as described
			' above.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleCode")) Then
		
				m_ScheduleCode = Reader.GetValue(Reader.GetOrdinal("ScheduleCode"))
			End If		
		
			' RopRatio is loaded as a Double without reference to ReorderLevel.
			If Not Reader.IsDBNull(Reader.GetOrdinal("RopRatio")) Then
		
				m_RopRatio = Reader.GetValue(Reader.GetOrdinal("RopRatio"))
			End If		
		
			' MRP converts to Double, so a decimal price is held as its nearest binary value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
		
				m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
			End If		
		
			' PurchasePrice converts to Double in the same way.
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
		
				m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
			End If		
		
			' PurchaseUnit converts to Double.
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
		
				m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
			End If		
		
			' PurchaseTaxCode converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
		
				m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
			End If		
		
			' AllowDirectInward converts to Boolean; a numeric column loads True for any non-zero
			' value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllowDirectInward")) Then
		
				m_AllowDirectInward = Reader.GetValue(Reader.GetOrdinal("AllowDirectInward"))
			End If		
		
			' SalePrice converts to Double, so 19.99 loads as the nearest binary value to 19.99.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
		
				m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
			End If		
		
			' SaleUnit converts to Double.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
		
				m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
			End If		
		
			' SalesTaxCode converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
		
				m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
			End If		
		
			' StockReceived is loaded on its own; TotalStock is read from its own column next.
			If Not Reader.IsDBNull(Reader.GetOrdinal("StockReceived")) Then
		
				m_StockReceived = Reader.GetValue(Reader.GetOrdinal("StockReceived"))
			End If		
		
			' TotalStock converts to Double and is not checked against AllowNegativeStock.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalStock")) Then
		
				m_TotalStock = Reader.GetValue(Reader.GetOrdinal("TotalStock"))
			End If		
		
			' StockType is a Short field. A column value outside -32,768 to 32,767 throws
			' OverflowException during the load.
			If Not Reader.IsDBNull(Reader.GetOrdinal("StockType")) Then
		
				' A smallint column loads exactly, while an int column holding 40,000 fails here
				' and stops the load.
				m_StockType = Reader.GetValue(Reader.GetOrdinal("StockType"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("StockCheckDate")) Then
		
				' StockCheckDate converts to DateTime; a date-only column loads with a time of
				' midnight.
				m_StockCheckDate = Reader.GetValue(Reader.GetOrdinal("StockCheckDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("StockAdjustmentDate")) Then
		
				' StockAdjustmentDate converts to DateTime in the same way.
				m_StockAdjustmentDate = Reader.GetValue(Reader.GetOrdinal("StockAdjustmentDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
		
				' Remarks is read as text exactly as stored.
				m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CostCentre")) Then
		
				' CostCentre converts to Integer.
				m_CostCentre = Reader.GetValue(Reader.GetOrdinal("CostCentre"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductType")) Then
		
				' ProductType converts to Integer.
				m_ProductType = Reader.GetValue(Reader.GetOrdinal("ProductType"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
		
				' TaxAmount converts to Double.
				m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TaxId")) Then
		
				' TaxId converts to Integer.
				m_TaxId = Reader.GetValue(Reader.GetOrdinal("TaxId"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ResaleTaxApplicable")) Then
		
				' ResaleTaxApplicable converts to Boolean; a numeric 0 loads as False.
				m_ResaleTaxApplicable = Reader.GetValue(Reader.GetOrdinal("ResaleTaxApplicable"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CstOtherTax")) Then
		
				' CstOtherTax is read as text even if the column is numeric, so 4.5 would arrive
				' as a string.
				m_CstOtherTax = Reader.GetValue(Reader.GetOrdinal("CstOtherTax"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalTax")) Then
		
				' TotalTax converts to Double and is not recomputed from TaxAmount.
				m_TotalTax = Reader.GetValue(Reader.GetOrdinal("TotalTax"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
		
				' ItemCost converts to Double.
				m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
		
				' ExpiryDate converts to DateTime; a text column that cannot be parsed as a date
				' fails with InvalidCastException.
				m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
		
				' BatchDescription is read as text.
				m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeScheme")) Then
		
				' FreeScheme converts to Boolean.
				m_FreeScheme = Reader.GetValue(Reader.GetOrdinal("FreeScheme"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CashDiscountEligibility")) Then
		
				' CashDiscountEligibility converts to Boolean.
				m_CashDiscountEligibility = Reader.GetValue(Reader.GetOrdinal("CashDiscountEligibility"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPerAllowInBill")) Then
		
				' DiscountPerAllowInBill converts to Double.
				m_DiscountPerAllowInBill = Reader.GetValue(Reader.GetOrdinal("DiscountPerAllowInBill"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Discount")) Then
		
				' Discount converts to Double.
				m_Discount = Reader.GetValue(Reader.GetOrdinal("Discount"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
		
				' TotalAmount converts to Double.
				m_TotalAmount = Reader.GetValue(Reader.GetOrdinal("TotalAmount"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("StandardMargin")) Then
		
				' StandardMargin converts to Double.
				m_StandardMargin = Reader.GetValue(Reader.GetOrdinal("StandardMargin"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
		
				' Margin converts to Double.
				m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarginId")) Then
		
				' MarginId converts to Integer.
				m_MarginId = Reader.GetValue(Reader.GetOrdinal("MarginId"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpectedMargin")) Then
		
				' ExpectedMargin converts to Double.
				m_ExpectedMargin = Reader.GetValue(Reader.GetOrdinal("ExpectedMargin"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then
		
				' SurchargeBeforeTax converts to Double.
				m_SurchargeBeforeTax = Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then
		
				' SurchargeAfterTax converts to Double.
				m_SurchargeAfterTax = Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TempOrderNo")) Then
		
				' TempOrderNo converts to Integer.
				m_TempOrderNo = Reader.GetValue(Reader.GetOrdinal("TempOrderNo"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TempOrderDate")) Then
		
				' TempOrderDate converts to DateTime and keeps any time part the column holds.
				m_TempOrderDate = Reader.GetValue(Reader.GetOrdinal("TempOrderDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderUnit")) Then
		
				' OrderUnit converts to Double.
				m_OrderUnit = Reader.GetValue(Reader.GetOrdinal("OrderUnit"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderQuantity")) Then
		
				' OrderQuantity converts to Double.
				m_OrderQuantity = Reader.GetValue(Reader.GetOrdinal("OrderQuantity"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarkForOrder")) Then
		
				' MarkForOrder converts to Boolean.
				m_MarkForOrder = Reader.GetValue(Reader.GetOrdinal("MarkForOrder"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderAllId")) Then
		
				' OrderAllId converts to Integer.
				m_OrderAllId = Reader.GetValue(Reader.GetOrdinal("OrderAllId"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CalculateOrderQty")) Then
		
				' CalculateOrderQty converts to Double.
				m_CalculateOrderQty = Reader.GetValue(Reader.GetOrdinal("CalculateOrderQty"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
		
				' SubLocation is read as text.
				m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) Then
		
				' CategoryCode is read as text, so leading zeros are kept.
				m_CategoryCode = Reader.GetValue(Reader.GetOrdinal("CategoryCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SubCategory")) Then
		
				' SubCategory is read as text.
				m_SubCategory = Reader.GetValue(Reader.GetOrdinal("SubCategory"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("FlexCategoryCode")) Then
		
				' FlexCategoryCode converts to Integer.
				m_FlexCategoryCode = Reader.GetValue(Reader.GetOrdinal("FlexCategoryCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ABCSaleQty")) Then
		
				' ABCSaleQty converts to Double.
				m_ABCSaleQty = Reader.GetValue(Reader.GetOrdinal("ABCSaleQty"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ABCSaleValue")) Then
		
				' ABCSaleValue converts to Double.
				m_ABCSaleValue = Reader.GetValue(Reader.GetOrdinal("ABCSaleValue"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ConvertionFactor")) Then
		
				' ConvertionFactor converts to Integer, so a column value of 1.5 loads as 2 and
				' 2.5 also loads as 2, halves going to the even neighbour.
				m_ConvertionFactor = Reader.GetValue(Reader.GetOrdinal("ConvertionFactor"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ConvertionUnitDesc")) Then
		
				' ConvertionUnitDesc is read as text.
				m_ConvertionUnitDesc = Reader.GetValue(Reader.GetOrdinal("ConvertionUnitDesc"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionId")) Then
		
				' TransactionId converts to Integer.
				m_TransactionId = Reader.GetValue(Reader.GetOrdinal("TransactionId"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SoldProductId")) Then
		
				' SoldProductId converts to Integer.
				m_SoldProductId = Reader.GetValue(Reader.GetOrdinal("SoldProductId"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("WantedBookId")) Then
		
				' WantedBookId converts to Integer.
				m_WantedBookId = Reader.GetValue(Reader.GetOrdinal("WantedBookId"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllId")) Then
		
				' AllId converts to Integer.
				m_AllId = Reader.GetValue(Reader.GetOrdinal("AllId"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchAndExpiryCompulsory")) Then
		
				' BatchAndExpiryCompulsory converts to Boolean.
				m_BatchAndExpiryCompulsory = Reader.GetValue(Reader.GetOrdinal("BatchAndExpiryCompulsory"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchStockForWantedBook")) Then
		
				' BatchStockForWantedBook converts to Boolean.
				m_BatchStockForWantedBook = Reader.GetValue(Reader.GetOrdinal("BatchStockForWantedBook"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("UnitBasedBilling")) Then
		
				' UnitBasedBilling converts to Boolean.
				m_UnitBasedBilling = Reader.GetValue(Reader.GetOrdinal("UnitBasedBilling"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DoNotCheckStock")) Then
		
				' DoNotCheckStock converts to Boolean.
				m_DoNotCheckStock = Reader.GetValue(Reader.GetOrdinal("DoNotCheckStock"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptRate")) Then
		
				' AcceptRate converts to Boolean.
				m_AcceptRate = Reader.GetValue(Reader.GetOrdinal("AcceptRate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) Then
		
				' PriceLevel converts to Boolean, so a numeric level column would collapse to True
				' for any non-zero value.
				m_PriceLevel = Reader.GetValue(Reader.GetOrdinal("PriceLevel"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastQuotePrice")) Then
		
				' LastQuotePrice converts to Double.
				m_LastQuotePrice = Reader.GetValue(Reader.GetOrdinal("LastQuotePrice"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("PriceChange")) Then
		
				' PriceChange converts to Double.
				m_PriceChange = Reader.GetValue(Reader.GetOrdinal("PriceChange"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CommodityCode")) Then
		
				' CommodityCode is read as text.
				m_CommodityCode = Reader.GetValue(Reader.GetOrdinal("CommodityCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("InstitutePrice")) Then
		
				' InstitutePrice converts to Double.
				m_InstitutePrice = Reader.GetValue(Reader.GetOrdinal("InstitutePrice"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CtrlOrDCtrlProduct")) Then
		
				' CtrlOrDCtrlProduct converts to Boolean.
				m_CtrlOrDCtrlProduct = Reader.GetValue(Reader.GetOrdinal("CtrlOrDCtrlProduct"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) Then
		
				' ImportedDate converts to DateTime.
				m_ImportedDate = Reader.GetValue(Reader.GetOrdinal("ImportedDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsImported")) Then
		
				' IsImported converts to Boolean.
				m_IsImported = Reader.GetValue(Reader.GetOrdinal("IsImported"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("FileName")) Then
		
				' FileName is read as text without any path check.
				m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("LPName")) Then
		
				' LPName is read as text.
				m_LPName = Reader.GetValue(Reader.GetOrdinal("LPName"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("GodownNumber")) Then
		
				' GodownNumber converts to Integer.
				m_GodownNumber = Reader.GetValue(Reader.GetOrdinal("GodownNumber"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
		
				' CreationDate converts to DateTime.
				m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
		
				' CreatedbyUser is read as text.
				m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
		
				' ModifiedDate converts to DateTime.
				m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
		
				' ModifiedbyUser is read as text.
				m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
			End If		
		
			' isActive is a Byte, not a Boolean. Values from 0 to 255 load; anything negative or
			' above 255 throws OverflowException.
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
		
				m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryClaim")) Then
		
				' AllowExpiryClaim converts to Boolean.
				m_AllowExpiryClaim = Reader.GetValue(Reader.GetOrdinal("AllowExpiryClaim"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("BrandCode")) Then
		
				' BrandCode converts to Integer.
				m_BrandCode = Reader.GetValue(Reader.GetOrdinal("BrandCode"))
			End If		
		
			' FreeSchemeBasedon is also a Byte, so only 0 to 255 fits. A bit column would load as
			' 0 or 1.
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeSchemeBasedon")) Then
		
				m_FreeSchemeBasedon = Reader.GetValue(Reader.GetOrdinal("FreeSchemeBasedon"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DoNotCheckCostInBill")) Then
		
				' DoNotCheckCostInBill converts to Boolean.
				m_DoNotCheckCostInBill = Reader.GetValue(Reader.GetOrdinal("DoNotCheckCostInBill"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductGroupCode")) Then
		
				' ProductGroupCode converts to Integer.
				m_ProductGroupCode = Reader.GetValue(Reader.GetOrdinal("ProductGroupCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductStrengthCode")) Then
		
				' ProductStrengthCode converts to Integer.
				m_ProductStrengthCode = Reader.GetValue(Reader.GetOrdinal("ProductStrengthCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("PackingCode")) Then
		
				' PackingCode converts to Integer.
				m_PackingCode = Reader.GetValue(Reader.GetOrdinal("PackingCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedMinStock")) Then
		
				' ComputedMinStock converts to Double and is loaded, not computed.
				m_ComputedMinStock = Reader.GetValue(Reader.GetOrdinal("ComputedMinStock"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ComputedMaxStock")) Then
		
				' ComputedMaxStock converts to Double in the same way.
				m_ComputedMaxStock = Reader.GetValue(Reader.GetOrdinal("ComputedMaxStock"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductRemark")) Then
		
				' ProductRemark converts to Integer; a text remark in this column would fail with
				' InvalidCastException.
				m_ProductRemark = Reader.GetValue(Reader.GetOrdinal("ProductRemark"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDrugCode")) Then
		
				' ProductDrugCode converts to Integer.
				m_ProductDrugCode = Reader.GetValue(Reader.GetOrdinal("ProductDrugCode"))
			End If		
		
			' IsMatrixProduct is an Integer despite its name. Every whole number is kept, not
			' reduced to true or false.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsMatrixProduct")) Then
		
				m_IsMatrixProduct = Reader.GetValue(Reader.GetOrdinal("IsMatrixProduct"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount1")) Then
		
				' AttributeCount1 converts to Integer.
				m_AttributeCount1 = Reader.GetValue(Reader.GetOrdinal("AttributeCount1"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount2")) Then
		
				' AttributeCount2 converts to Integer.
				m_AttributeCount2 = Reader.GetValue(Reader.GetOrdinal("AttributeCount2"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount3")) Then
		
				' AttributeCount3 converts to Integer.
				m_AttributeCount3 = Reader.GetValue(Reader.GetOrdinal("AttributeCount3"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount4")) Then
		
				' AttributeCount4 converts to Integer.
				m_AttributeCount4 = Reader.GetValue(Reader.GetOrdinal("AttributeCount4"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AttributeCount5")) Then
		
				' AttributeCount5 converts to Integer.
				m_AttributeCount5 = Reader.GetValue(Reader.GetOrdinal("AttributeCount5"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultDiscountPercentage")) Then
		
				' DefaultDiscountPercentage converts to Double.
				m_DefaultDiscountPercentage = Reader.GetValue(Reader.GetOrdinal("DefaultDiscountPercentage"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DonotPrintBarcode")) Then
		
				' DonotPrintBarcode converts to Boolean.
				m_DonotPrintBarcode = Reader.GetValue(Reader.GetOrdinal("DonotPrintBarcode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductLevelDiscount")) Then
		
				' ProductLevelDiscount converts to Boolean.
				m_ProductLevelDiscount = Reader.GetValue(Reader.GetOrdinal("ProductLevelDiscount"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Markup")) Then
		
				' Markup converts to Double.
				m_Markup = Reader.GetValue(Reader.GetOrdinal("Markup"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDown")) Then
		
				' MarkDown converts to Double.
				m_MarkDown = Reader.GetValue(Reader.GetOrdinal("MarkDown"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkSalePrice")) Then
		
				' ReworkSalePrice converts to Boolean.
				m_ReworkSalePrice = Reader.GetValue(Reader.GetOrdinal("ReworkSalePrice"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MultipleInput")) Then
		
				' MultipleInput converts to Integer.
				m_MultipleInput = Reader.GetValue(Reader.GetOrdinal("MultipleInput"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("LpPackageInformation")) Then
		
				' LpPackageInformation is read as text, independent of PackageInformation.
				m_LpPackageInformation = Reader.GetValue(Reader.GetOrdinal("LpPackageInformation"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllowNegativeStock")) Then
		
				' AllowNegativeStock converts to Boolean.
				m_AllowNegativeStock = Reader.GetValue(Reader.GetOrdinal("AllowNegativeStock"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderDate")) Then
		
				' OrderDate and OrderTime are separate DateTime fields loaded from separate
				' columns. Each carries both a date part and a time part, whichever one the column
				' fills.
				m_OrderDate = Reader.GetValue(Reader.GetOrdinal("OrderDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderTime")) Then
		
				' OrderTime converts to DateTime; a time-only column would have to arrive in a
				' form that converts to DateTime, or the load fails here.
				m_OrderTime = Reader.GetValue(Reader.GetOrdinal("OrderTime"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateGroupCode")) Then
		
				' RateGroupCode converts to Integer.
				m_RateGroupCode = Reader.GetValue(Reader.GetOrdinal("RateGroupCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionCaseLot")) Then
		
				' ConversionCaseLot converts to Integer.
				m_ConversionCaseLot = Reader.GetValue(Reader.GetOrdinal("ConversionCaseLot"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ShippingLot")) Then
		
				' ShippingLot is read as text.
				m_ShippingLot = Reader.GetValue(Reader.GetOrdinal("ShippingLot"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllowExpiryReplacement")) Then
		
				' AllowExpiryReplacement converts to Boolean.
				m_AllowExpiryReplacement = Reader.GetValue(Reader.GetOrdinal("AllowExpiryReplacement"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfMonthExpiryAllowed")) Then
		
				' NoOfMonthExpiryAllowed converts to Integer.
				m_NoOfMonthExpiryAllowed = Reader.GetValue(Reader.GetOrdinal("NoOfMonthExpiryAllowed"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductDiscountEligibility")) Then
		
				' ProductDiscountEligibility converts to Boolean.
				m_ProductDiscountEligibility = Reader.GetValue(Reader.GetOrdinal("ProductDiscountEligibility"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ScheduleTypeCode")) Then
		
				' ScheduleTypeCode converts to Integer.
				m_ScheduleTypeCode = Reader.GetValue(Reader.GetOrdinal("ScheduleTypeCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AIOCDProductCode")) Then
		
				' AIOCDProductCode is read as text.
				m_AIOCDProductCode = Reader.GetValue(Reader.GetOrdinal("AIOCDProductCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQuantity")) Then
		
				' FreeQuantity converts to Double.
				m_FreeQuantity = Reader.GetValue(Reader.GetOrdinal("FreeQuantity"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountType")) Then
		
				' DiscountType converts to Integer.
				m_DiscountType = Reader.GetValue(Reader.GetOrdinal("DiscountType"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountValue")) Then
		
				' DiscountValue converts to Double.
				m_DiscountValue = Reader.GetValue(Reader.GetOrdinal("DiscountValue"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("HasProductOrderAttribute")) Then
		
				' HasProductOrderAttribute converts to Boolean.
				m_HasProductOrderAttribute = Reader.GetValue(Reader.GetOrdinal("HasProductOrderAttribute"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("FirstPODate")) Then
		
				' FirstPODate converts to DateTime.
				m_FirstPODate = Reader.GetValue(Reader.GetOrdinal("FirstPODate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleprcieAndMrpCalcPercent")) Then
		
				' The column name keeps the same spelling as the property, so the lookup here
				' depends on the database column being spelt that way too.
				m_SaleprcieAndMrpCalcPercent = Reader.GetValue(Reader.GetOrdinal("SaleprcieAndMrpCalcPercent"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsGiftVoucherProducts")) Then
		
				' IsGiftVoucherProducts converts to Boolean.
				m_IsGiftVoucherProducts = Reader.GetValue(Reader.GetOrdinal("IsGiftVoucherProducts"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptRange4SerialNumber")) Then
		
				' AcceptRange4SerialNumber converts to Boolean.
				m_AcceptRange4SerialNumber = Reader.GetValue(Reader.GetOrdinal("AcceptRange4SerialNumber"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("GiftVoucherDenomination")) Then
		
				' GiftVoucherDenomination converts to Integer, so a fractional denomination would
				' be rounded on load.
				m_GiftVoucherDenomination = Reader.GetValue(Reader.GetOrdinal("GiftVoucherDenomination"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Subclasscode")) Then
		
				' Subclasscode is read as text.
				m_Subclasscode = Reader.GetValue(Reader.GetOrdinal("Subclasscode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("BarCodeFromWeighingMachine")) Then
		
				' BarCodeFromWeighingMachine converts to Boolean.
				m_BarCodeFromWeighingMachine = Reader.GetValue(Reader.GetOrdinal("BarCodeFromWeighingMachine"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CheckCostInReturn")) Then
		
				' CheckCostInReturn converts to Integer.
				m_CheckCostInReturn = Reader.GetValue(Reader.GetOrdinal("CheckCostInReturn"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("FrequentSaleProduct")) Then
		
				' FrequentSaleProduct converts to Boolean.
				m_FrequentSaleProduct = Reader.GetValue(Reader.GetOrdinal("FrequentSaleProduct"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateType")) Then
		
				' RateType converts to Integer.
				m_RateType = Reader.GetValue(Reader.GetOrdinal("RateType"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TouchscreenName")) Then
		
				' TouchscreenName is read as text.
				m_TouchscreenName = Reader.GetValue(Reader.GetOrdinal("TouchscreenName"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeType")) Then
		
				' FreeType converts to Integer.
				m_FreeType = Reader.GetValue(Reader.GetOrdinal("FreeType"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQtyasNewBatch")) Then
		
				' LooseQtyasNewBatch converts to Boolean.
				m_LooseQtyasNewBatch = Reader.GetValue(Reader.GetOrdinal("LooseQtyasNewBatch"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllowSlabBilling")) Then
		
				' AllowSlabBilling converts to Boolean.
				m_AllowSlabBilling = Reader.GetValue(Reader.GetOrdinal("AllowSlabBilling"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductTypeForProduction")) Then
		
				' ProductTypeForProduction converts to Integer.
				m_ProductTypeForProduction = Reader.GetValue(Reader.GetOrdinal("ProductTypeForProduction"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("RecipeCode")) Then
		
				' RecipeCode converts to Integer.
				m_RecipeCode = Reader.GetValue(Reader.GetOrdinal("RecipeCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultUnitType")) Then
		
				' DefaultUnitType converts to Integer.
				m_DefaultUnitType = Reader.GetValue(Reader.GetOrdinal("DefaultUnitType"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("PIstatus")) Then
		
				' PIstatus converts to Integer.
				m_PIstatus = Reader.GetValue(Reader.GetOrdinal("PIstatus"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastPiConfirmedDate")) Then
		
				' LastPiConfirmedDate converts to DateTime.
				m_LastPiConfirmedDate = Reader.GetValue(Reader.GetOrdinal("LastPiConfirmedDate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("BarCodeDesign")) Then
		
				' BarCodeDesign is read as text.
				m_BarCodeDesign = Reader.GetValue(Reader.GetOrdinal("BarCodeDesign"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptRemarksInBill")) Then
		
				' AcceptRemarksInBill converts to Boolean.
				m_AcceptRemarksInBill = Reader.GetValue(Reader.GetOrdinal("AcceptRemarksInBill"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Classification")) Then
		
				' Classification converts to Integer.
				m_Classification = Reader.GetValue(Reader.GetOrdinal("Classification"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("TimeSlot")) Then
		
				' TimeSlot converts to Integer, so a time value in this column would fail the
				' conversion.
				m_TimeSlot = Reader.GetValue(Reader.GetOrdinal("TimeSlot"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsBundle")) Then
		
				' IsBundle converts to Boolean.
				m_IsBundle = Reader.GetValue(Reader.GetOrdinal("IsBundle"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ColorCode")) Then
		
				' ColorCode converts to Integer.
				m_ColorCode = Reader.GetValue(Reader.GetOrdinal("ColorCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("GenderCode")) Then
		
				' GenderCode converts to Integer.
				m_GenderCode = Reader.GetValue(Reader.GetOrdinal("GenderCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SizeCode")) Then
		
				' SizeCode converts to Integer.
				m_SizeCode = Reader.GetValue(Reader.GetOrdinal("SizeCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("GiftCard")) Then
		
				' GiftCard converts to Integer.
				m_GiftCard = Reader.GetValue(Reader.GetOrdinal("GiftCard"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ToonLabel")) Then
		
				' ToonLabel converts to Integer.
				m_ToonLabel = Reader.GetValue(Reader.GetOrdinal("ToonLabel"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("GarmentType")) Then
		
				' GarmentType converts to Integer.
				m_GarmentType = Reader.GetValue(Reader.GetOrdinal("GarmentType"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AgeGroup")) Then
		
				' AgeGroup converts to Integer.
				m_AgeGroup = Reader.GetValue(Reader.GetOrdinal("AgeGroup"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Season")) Then
		
				' Season converts to Integer.
				m_Season = Reader.GetValue(Reader.GetOrdinal("Season"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("DailyStockEntry")) Then
		
				' DailyStockEntry converts to Boolean.
				m_DailyStockEntry = Reader.GetValue(Reader.GetOrdinal("DailyStockEntry"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifierApplicable")) Then
		
				' ModifierApplicable converts to Boolean.
				m_ModifierApplicable = Reader.GetValue(Reader.GetOrdinal("ModifierApplicable"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModifierType")) Then
		
				' ModifierType converts to Integer.
				m_ModifierType = Reader.GetValue(Reader.GetOrdinal("ModifierType"))
			End If		
		
			' AcceptZeroRate is held as an Integer, not a Boolean, so values other than 0 and 1
			' survive the load unchanged.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptZeroRate")) Then
		
				m_AcceptZeroRate = Reader.GetValue(Reader.GetOrdinal("AcceptZeroRate"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDutyCode")) Then
		
				' ExciseDutyCode converts to Integer.
				m_ExciseDutyCode = Reader.GetValue(Reader.GetOrdinal("ExciseDutyCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("IndentProductGroupCode")) Then
		
				' IndentProductGroupCode converts to Integer.
				m_IndentProductGroupCode = Reader.GetValue(Reader.GetOrdinal("IndentProductGroupCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsMultiBatch")) Then
		
				' IsMultiBatch converts to Boolean.
				m_IsMultiBatch = Reader.GetValue(Reader.GetOrdinal("IsMultiBatch"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsSingleBatch")) Then
		
				' IsSingleBatch converts to Boolean and is not compared with IsMultiBatch.
				m_IsSingleBatch = Reader.GetValue(Reader.GetOrdinal("IsSingleBatch"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarkUpRate1")) Then
		
				' MarkUpRate1 converts to Double.
				m_MarkUpRate1 = Reader.GetValue(Reader.GetOrdinal("MarkUpRate1"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDownRate1")) Then
		
				' MarkDownRate1 converts to Double.
				m_MarkDownRate1 = Reader.GetValue(Reader.GetOrdinal("MarkDownRate1"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarkUpRate2")) Then
		
				' MarkUpRate2 converts to Double.
				m_MarkUpRate2 = Reader.GetValue(Reader.GetOrdinal("MarkUpRate2"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarkDownRate2")) Then
		
				' MarkDownRate2 converts to Double.
				m_MarkDownRate2 = Reader.GetValue(Reader.GetOrdinal("MarkDownRate2"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Yield")) Then
		
				' Yield converts to Double.
				m_Yield = Reader.GetValue(Reader.GetOrdinal("Yield"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("RefProductCode")) Then
		
				' RefProductCode converts to Integer.
				m_RefProductCode = Reader.GetValue(Reader.GetOrdinal("RefProductCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("Volume")) Then
		
				' Volume converts to Double.
				m_Volume = Reader.GetValue(Reader.GetOrdinal("Volume"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("MeasurementID")) Then
		
				' MeasurementID converts to Integer.
				m_MeasurementID = Reader.GetValue(Reader.GetOrdinal("MeasurementID"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("CountryCode")) Then
		
				' CountryCode converts to Integer.
				m_CountryCode = Reader.GetValue(Reader.GetOrdinal("CountryCode"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptWMQty")) Then
		
				' AcceptWMQty converts to Integer.
				m_AcceptWMQty = Reader.GetValue(Reader.GetOrdinal("AcceptWMQty"))
			End If		
		
			If Not Reader.IsDBNull(Reader.GetOrdinal("SingleBatchBasedOnRate")) Then
		
				' SingleBatchBasedOnRate converts to Integer.
				m_SingleBatchBasedOnRate = Reader.GetValue(Reader.GetOrdinal("SingleBatchBasedOnRate"))
			End If		
		
			' TenderNo is the last column read. A result set without it still fails at GetOrdinal,
			' even though every earlier field has already been filled.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TenderNo")) Then
		
				m_TenderNo = Reader.GetValue(Reader.GetOrdinal("TenderNo"))
			End If		
			' Strength1 is read as text, with the same null rule as every column above.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Strength1")) Then
				m_Strength1 = Reader.GetValue(Reader.GetOrdinal("Strength1"))
			End If		
			' Strength2 is read as text.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Strength2")) Then
				m_Strength2 = Reader.GetValue(Reader.GetOrdinal("Strength2"))
			End If		
			' Strength3 is read as text.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Strength3")) Then
				m_Strength3 = Reader.GetValue(Reader.GetOrdinal("Strength3"))
			End If		
			' Strength4 is read as text.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Strength4")) Then
				m_Strength4 = Reader.GetValue(Reader.GetOrdinal("Strength4"))
			End If		
			' Strength5 is read as text.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Strength5")) Then
				m_Strength5 = Reader.GetValue(Reader.GetOrdinal("Strength5"))
			End If		
			' IngredientCode1 converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IngredientCode1")) Then
				m_IngredientCode1 = Reader.GetValue(Reader.GetOrdinal("IngredientCode1"))
			End If		
			' IngredientCode2 converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IngredientCode2")) Then
				m_IngredientCode2 = Reader.GetValue(Reader.GetOrdinal("IngredientCode2"))
			End If		
			' IngredientCode3 converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IngredientCode3")) Then
				m_IngredientCode3 = Reader.GetValue(Reader.GetOrdinal("IngredientCode3"))
			End If		
			' IngredientCode4 converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IngredientCode4")) Then
				m_IngredientCode4 = Reader.GetValue(Reader.GetOrdinal("IngredientCode4"))
			End If		
			' IngredientCode5 converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("IngredientCode5")) Then
				m_IngredientCode5 = Reader.GetValue(Reader.GetOrdinal("IngredientCode5"))
			End If		
			' OrderType converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("OrderType")) Then
				m_OrderType = Reader.GetValue(Reader.GetOrdinal("OrderType"))
			End If		
			' StockUOM converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("StockUOM")) Then
				m_StockUOM = Reader.GetValue(Reader.GetOrdinal("StockUOM"))
			End If		
			' PriceUOM converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("PriceUOM")) Then
				m_PriceUOM = Reader.GetValue(Reader.GetOrdinal("PriceUOM"))
			End If		
			' DefaultSaleUOM converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultSaleUOM")) Then
				m_DefaultSaleUOM = Reader.GetValue(Reader.GetOrdinal("DefaultSaleUOM"))
			End If		
			' DefaultPurchaseUOM converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultPurchaseUOM")) Then
				m_DefaultPurchaseUOM = Reader.GetValue(Reader.GetOrdinal("DefaultPurchaseUOM"))
			End If		
			' ReportingUOM converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReportingUOM")) Then
				m_ReportingUOM = Reader.GetValue(Reader.GetOrdinal("ReportingUOM"))
			End If		
			' LastPurchasedUOM converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("LastPurchasedUOM")) Then
				m_LastPurchasedUOM = Reader.GetValue(Reader.GetOrdinal("LastPurchasedUOM"))
			End If		
			' TreatmentCodes is read as text as a whole.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TreatmentCodes")) Then
				m_TreatmentCodes = Reader.GetValue(Reader.GetOrdinal("TreatmentCodes"))
			End If		
			' InsuranceType converts to Integer.
			If Not Reader.IsDBNull(Reader.GetOrdinal("InsuranceType")) Then
				m_InsuranceType = Reader.GetValue(Reader.GetOrdinal("InsuranceType"))
			End If		
			' CoverageGroupCodes is read as text as a whole.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CoverageGroupCodes")) Then
				m_CoverageGroupCodes = Reader.GetValue(Reader.GetOrdinal("CoverageGroupCodes"))
			End If		
			' MultipleUOM is the final column; a result set missing it fails here after every
			' other field has been filled.
			If Not Reader.IsDBNull(Reader.GetOrdinal("MultipleUOM")) Then
				m_MultipleUOM = Reader.GetValue(Reader.GetOrdinal("MultipleUOM"))
			End If		
		
		Catch e As Exception
		
			' Every exception, whether from a missing column, an overflow or a failed conversion,
			' is passed on to the caller; none is swallowed or replaced.
			Throw e
			
		End Try
	
	End Sub


	''' <summary>
	''' This marks a set of columns as changed in one call. Each key is a property name and each
	''' value is the value to send. It writes only DirtyFields and AssignmentParams. The m_ fields
	''' stay as they were, so the getters keep returning the earlier values after this call. Unlike
	''' the setters it checks neither IsAffected nor ExpressionParams, and it applies no conversion
	''' to the Integer, Double, Boolean or DateTime types. An empty table does nothing.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
	
		' A Nothing table makes PropertyTable.Keys throw NullReferenceException, which the handler
		' below passes on.
		Try
			' The names are not checked against the real properties, so a key with no matching
			' property is still recorded in both tables.
			Dim PropertyName As String
		
			' The loop variable is typed String, so every key in PropertyTable must be a String.
			' Any other key type fails the implicit conversion with InvalidCastException before
			' anything is recorded for that entry.
			For Each PropertyName In PropertyTable.Keys
			
				' The name is stored as both key and value, the same shape the property setters
				' write. A name that is already present is overwritten, not duplicated.
				DirtyFields.Item(Replace(PropertyName.ToString,	" ", "")) = "" & Replace(PropertyName.ToString,	" ", "") & ""
				' The parameter key and the DirtyFields key at the line above both drop spaces. For
				' the key "Sale Price" this gives DirtyFields("SalePrice") and
				' AssignmentParams("@param_SalePrice"), the same entries the property setters make.
				AssignmentParams.Item("@param_" & Replace(PropertyName.ToString,	" ", "")) = PropertyTable.Item(PropertyName)
				
			Next PropertyName
			
		Catch e As Exception
		
			' A failure on one entry leaves the entries processed before it already recorded, and
			' Hashtable order is not defined, so which entries those are cannot be predicted.
			Throw e
			
		End Try
		
	End Sub


	''' <summary>
	''' This fills in the values of the requested properties. PropertyTable is both input and
	''' output: its keys name the properties, and each value is overwritten with the current
	''' property value, boxed. An empty table returns unchanged.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
	
		' The whole body is inside this Try, so a PropertyNotFoundException thrown below passes
		' through the handler unchanged.
		Try
			' TempTable exists only for this call. It is the snapshot of keys the loop below can
			' walk while PropertyTable is being rewritten.
			Dim TempTable As New Hashtable
			' The loop variable is a String, so every key in the caller's table must be a String
			' or the enumeration fails with InvalidCastException.
			Dim PropertyName As String
			' This holds the reflection result for one key at a time and is overwritten on each
			' pass.
			Dim CurrentPropertyInfo As System.Reflection.PropertyInfo
			' Me.GetType() gives the runtime type, so properties declared on a derived class are
			' found as well as the ones declared here.
			Dim CurrentType As Type = Me.GetType()
			
			' The keys are copied into a separate table first because the second loop writes back
			' into PropertyTable. Changing a Hashtable while its Keys collection is being
			' enumerated makes the enumerator throw InvalidOperationException. This holds even
			' when only the value of an existing key is replaced.
			For Each PropertyName In PropertyTable.Keys
			
				' Add is safe here because TempTable starts empty and the source keys are already
				' unique in a Hashtable. A duplicate key cannot occur at this point.
				TempTable.Add(PropertyName, PropertyTable(PropertyName))
				
			Next PropertyName
			
			' This loop enumerates the copy, so the assignment at the end of each pass can update
			' PropertyTable in place. The caller sees the new values in the same Hashtable it
			' passed in.
			For Each PropertyName In TempTable.Keys
			
				' Spaces are stripped before the lookup, so a key "Sale Price" resolves to the
				' SalePrice property. Only the space character is removed; tabs or other
				' separators still fail the lookup. GetProperty with no binding flags finds only
				' public members and matches case exactly, so "saleprice" is not found.
				CurrentPropertyInfo = CurrentType.GetProperty(Replace(PropertyName, " ", ""))
				
				' GetProperty returns Nothing for an unknown name instead of throwing, so this
				' test is the only place a bad key is caught.
				If Not CurrentPropertyInfo Is Nothing Then
				
					' A property getter that throws, for example with NoCurrentProductException
					' when IsAffected is true, reaches the caller wrapped in a
					' System.Reflection.TargetInvocationException. PropertyInfo.GetValue adds that
					' wrapper. Any handler has to inspect InnerException.
					PropertyTable(PropertyName) = CurrentPropertyInfo.GetValue(Me, Nothing)
					
					Else
				
					' A missing property aborts the whole call. Keys handled earlier in the loop
					' already hold their new values, and later keys keep the values the caller
					' supplied, so the table can come back partly filled.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type Product", Replace(PropertyName, " ", ""), "Product")
					
				End If
				
			Next PropertyName
			
		Catch e As Exception
		
			' Any exception from the loops, including those from reflection, reaches the caller
			' unchanged; the table may already be partly rewritten by then.
			Throw e
			
		End Try
		
	End Sub


End Class

#End If
