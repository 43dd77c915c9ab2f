Imports Fennoren

''' <summary>
''' MustInherit, so an object exists only through a derived class using the protected constructors.
''' Serializable covers every backing field below. Formatters that honour this attribute also need
''' GenericWrapper to be serializable, or they throw SerializationException.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericL_Batch
	Inherits GenericWrapper
	''' <summary>
	''' Each field holds the last value loaded or set. A column read as null leaves its field
	''' untouched, so an unset number stays 0, a Boolean False, a Date at Date.MinValue and a String
	''' at Nothing.
	''' </summary>
	Private m_BatchCode As Integer
	''' <summary>
	''' Because the field is Private, only two places in this class write it: the ProductCode setter
	''' and the ProductCode column read in SetFieldValuesToFieldMembers. A 0 here can be a stored 0
	''' or a null column on a fresh object, and no flag tells the two apart.
	''' </summary>
	Private m_ProductCode As Integer
	''' <summary>
	''' Quantities are Double, so totals of fractional amounts carry binary rounding. For example
	''' 0.1 + 0.2 gives 0.30000000000000004, so equality tests on these counts need a tolerance.
	''' </summary>
	Private m_Stock As Double
	''' <summary>
	''' FreeStock, DisStock and Stock are independent Doubles. Nothing here adds them together or
	''' keeps one within another, so any relation among them has to be kept by callers.
	''' </summary>
	Private m_FreeStock As Double
	''' <summary>
	''' m_DisStock has two fields with related names, m_ReservedDisStock and m_TempDisStock. The
	''' three are loaded from three columns and are never combined in this class.
	''' </summary>
	Private m_DisStock As Double
	''' <summary>
	''' TemporaryStock and DCTemporaryStock are each read from, and saved under, their own names. No
	''' code here moves a quantity from one to the other.
	''' </summary>
	Private m_TemporaryStock As Double
	Private m_DCTemporaryStock As Double
	''' <summary>
	''' GodownStock and VanStock are not summed into Stock here. Each one is loaded from its own
	''' column and marked under its own key.
	''' </summary>
	Private m_GodownStock As Double
	Private m_VanStock As Double
	''' <summary>
	''' A String field starts as Nothing, not as empty text, and a null column leaves it that way.
	''' Calling a method on it throws NullReferenceException until a load or the setter gives it a
	''' value.
	''' </summary>
	Private m_BatchDescription As String
	''' <summary>
	''' An unset ExpiryDate holds Date.MinValue, the smallest Date there is. So a test such as
	''' ExpiryDate &lt; Today is True for a batch whose date was never loaded or set.
	''' </summary>
	Private m_ExpiryDate As Date
	''' <summary>
	''' Tax codes are plain Integers. No lookup or range check is made here, so 0 and negative codes
	''' are accepted as they are.
	''' </summary>
	Private m_PurchaseTaxCode As Integer
	''' <summary>
	''' PurchasePrice, PurchaseUnit, SalePrice and SaleUnit are not tied together here. Setting a
	''' price does not change its unit, and setting a unit does not change its price.
	''' </summary>
	Private m_PurchasePrice As Double
	''' <summary>
	''' The unit fields are Doubles, so a unit of 0.5 fits. No code in this class multiplies a price
	''' by its unit or divides by it.
	''' </summary>
	Private m_PurchaseUnit As Double
	Private m_SalesTaxCode As Integer
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	''' <summary>
	''' MRP is stored as given. It is not compared with SalePrice or RetailPrice anywhere in this
	''' class.
	''' </summary>
	Private m_MRP As Double
	''' <summary>
	''' TaxAmount is not derived from the tax codes or prices here. It holds whatever the column or
	''' the setter last supplied.
	''' </summary>
	Private m_TaxAmount As Double
	''' <summary>
	''' Both surcharge fields default to 0, which is also what a null column leaves behind, so the
	''' class cannot tell the two cases apart.
	''' </summary>
	Private m_SurchargeBeforeTax As Double
	Private m_SurchargeAfterTax As Double
	''' <summary>
	''' ItemCost is independent of PurchasePrice and the surcharge fields in this class. None of
	''' them is recalculated when another one changes.
	''' </summary>
	Private m_ItemCost As Double
	''' <summary>
	''' Six margin fields, from Margin to PreviousMargin, plus RetailMargin are kept here. Each is
	''' loaded and saved on its own.
	''' </summary>
	Private m_Margin As Double
	Private m_MarginOnCost As Double
	Private m_MarginOnSale As Double
	Private m_MarginWithoutFreeOnCost As Double
	Private m_MarginWithoutFreeOnSale As Double
	Private m_PreviousMargin As Double
	''' <summary>
	''' SupplierCode is text while ProductCode and BatchCode are Integers, so a numeric supplier
	''' column comes in through the String conversion as its digits.
	''' </summary>
	Private m_SupplierCode As String
	Private m_InvoiceNumber As String
	''' <summary>
	''' InvoiceDate and GrnDate are separate Date fields. Nothing here requires one to come before
	''' the other or either to relate to ExpiryDate.
	''' </summary>
	Private m_InvoiceDate As Date
	''' <summary>
	''' GrnNumber is an Integer while InvoiceNumber is text, so only InvoiceNumber can hold a value
	''' with letters or leading zeros.
	''' </summary>
	Private m_GrnNumber As Integer
	Private m_GrnDate As Date
	''' <summary>
	''' Rate1 and Rate2 are two plain Doubles. This class gives them no fixed relation to each other
	''' or to any price field.
	''' </summary>
	Private m_Rate1 As Double
	Private m_Rate2 As Double
	''' <summary>
	''' ConsumerOffer defaults to False on a fresh object and after a null column, which is the same
	''' value a stored False gives.
	''' </summary>
	Private m_ConsumerOffer As Boolean
	''' <summary>
	''' Like every String field, m_OfferDescription is Nothing until a non-null column or the setter
	''' supplies a value.
	''' </summary>
	Private m_OfferDescription As String
	''' <summary>
	''' The four received and sold dates are independent fields with no ordering check. A first date
	''' can be later than a last date without any error here.
	''' </summary>
	Private m_LastReceivedDate As Date
	Private m_LastSaleDate As Date
	''' <summary>
	''' m_FirstRecivedDate uses the same spelling as its property, its column and its parameter. All
	''' four must agree for loading, marking and GetProperties to line up.
	''' </summary>
	Private m_FirstRecivedDate As Date
	Private m_FirstSoldDate As Date
	''' <summary>
	''' ExciseDuty sits next to the tax fields but is stored and loaded separately from them, and it
	''' is never added into TaxAmount.
	''' </summary>
	Private m_ExciseDuty As Double
	Private m_RetailPrice As Double
	Private m_RetailMargin As Double
	''' <summary>
	''' ManufacturingDate is not compared with ExpiryDate here, so either can be set without regard
	''' to the other.
	''' </summary>
	Private m_ManufacturingDate As Date
	''' <summary>
	''' LocationId and SubLocation are stored apart, one as an Integer and one as a String, each
	''' saved under its own name.
	''' </summary>
	Private m_LocationId As Integer
	Private m_SubLocation As String
	''' <summary>
	''' m_IsLocked only records a value. No getter or setter in this class refuses work because it
	''' is True.
	''' </summary>
	Private m_IsLocked As Boolean
	''' <summary>
	''' Integer, so a fractional factor cannot be held; a decimal column is rounded on load.
	''' </summary>
	Private m_ConvFactor As Integer
	''' <summary>
	''' FSF is a Double stored as given, with no range check, and it is loaded and saved under the
	''' name "FSF".
	''' </summary>
	Private m_FSF As Double
	''' <summary>
	''' CSTStkValue is loaded and saved like the other value fields. Nothing in this class computes
	''' it.
	''' </summary>
	Private m_CSTStkValue As Double
	''' <summary>
	''' Nothing here checks that a Net value equals its Grs value plus its Tax value. Each of the
	''' nine stock value fields, at cost, sale and purchase, is stored on its own.
	''' </summary>
	Private m_GrsStkValueatCost As Double
	Private m_GrsStkValueatSale As Double
	Private m_GrsStkValueatPurchase As Double
	Private m_TaxStkValueatCost As Double
	Private m_TaxStkValueatSale As Double
	Private m_TaxStkValueatPurchase As Double
	Private m_NetStkValueatCost As Double
	Private m_NetStkValueatSale As Double
	Private m_NetStkValueatPurchase As Double
	''' <summary>
	''' RackCode is an Integer independent of LocationId and SubLocation. No code here checks that
	''' they agree.
	''' </summary>
	Private m_RackCode As Integer
	''' <summary>
	''' TempFreeStock and TempDisStock are separate from FreeStock and DisStock. Setting one pair
	''' leaves the other pair untouched.
	''' </summary>
	Private m_TempFreeStock As Double
	Private m_TempDisStock As Double
	''' <summary>
	''' BatchId is a separate field from BatchCode. The two are loaded and saved under different
	''' names, and nothing keeps them equal.
	''' </summary>
	Private m_BatchId As Integer
	''' <summary>
	''' StockistPrice stands apart from SalePrice, RetailPrice and MRP here, and no ordering among
	''' them is enforced.
	''' </summary>
	Private m_StockistPrice As Double
	''' <summary>
	''' BatchLockType is an Integer code, not a Boolean, so any whole number is stored as it is.
	''' </summary>
	Private m_BatchLockType As Integer
	''' <summary>
	''' The five Attribute strings are free text with no length or format check in this class.
	''' </summary>
	Private m_Attribute1 As String
	Private m_Attribute2 As String
	Private m_Attribute3 As String
	Private m_Attribute4 As String
	Private m_Attribute5 As String
	''' <summary>
	''' AlphaBatchID is text and is not tied to BatchId or BatchCode. Changing one never changes the
	''' others.
	''' </summary>
	Private m_AlphaBatchID As String
	''' <summary>
	''' The six free-stock value and tax fields are loaded and saved one by one. None of them is
	''' derived from another or from FreeStock.
	''' </summary>
	Private m_FreeStockValueatCost As Double
	Private m_FreeStockTaxatCost As Double
	Private m_FreeStockValueatPurchaseprice As Double
	Private m_FreeStockValueatSaleprice As Double
	Private m_FreeStockTaxatPurchaseprice As Double
	Private m_FreeStockTaxatSalePrice As Double
	''' <summary>
	''' The three reserved quantities have names like Stock, FreeStock and DisStock, but each is
	''' stored without reference to its counterpart.
	''' </summary>
	Private m_ReservedStock As Double
	Private m_ReservedFreeStock As Double
	Private m_ReservedDisStock As Double
	''' <summary>
	''' StockExist is an Integer even where its column may hold a yes or no value. See the load step
	''' for how a Boolean column converts.
	''' </summary>
	Private m_StockExist As Integer
	''' <summary>
	''' OrgCode is the last field and is also the last column read in SetFieldValuesToFieldMembers.
	''' </summary>
	Private m_OrgCode As Integer

	
#Region "Configuration"
	Public Property BatchCode() As Integer
		Get
			' While IsAffected is True the getter throws NoCurrentL_BatchException instead of
			' returning the stored value, so callers must check IsAffected first or handle the
			' exception. Every getter below behaves the same way.
			If Not IsAffected Then
				Return m_BatchCode
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			' The same IsAffected test guards the setter. While it is True, nothing is stored or
			' marked.
			If Not IsAffected Then
				' A field that already has an expression cannot also get a plain value. The setter
				' throws ExpressionFoundException before anything changes, so the field,
				' DirtyFields and AssignmentParams all keep their earlier state. The key "@param_"
				' plus the property name must match the key under which the expression was added.
				If ExpressionParams.ContainsKey("@param_BatchCode") Then
					Throw New ExpressionFoundException("BatchCode")
				Else
					m_BatchCode = value
					' The field is marked even when the new value equals the current one.
					' Assigning the property again writes the later value under the same keys.
					DirtyFields("BatchCode") = "BatchCode"
					AssignmentParams("@param_BatchCode") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' ProductCode is stored like any other Integer. Changing it neither clears nor reloads the
	''' prices, stock or tax fields of this object.
	''' </summary>
	Public Property ProductCode() As Integer
		Get
			' The getter does no conversion; it returns the field exactly as last loaded or set.
			If Not IsAffected Then
				Return m_ProductCode
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			' IsAffected is tested before ExpressionParams. So while IsAffected is True the caller
			' gets NoCurrentL_BatchException, even for a property that also has an expression.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ProductCode") Then
					' The exception is given the bare property name, "ProductCode", not the
					' "@param_ProductCode" key that was found.
					Throw New ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = value
					DirtyFields("ProductCode") = "ProductCode"
					AssignmentParams("@param_ProductCode") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Setting a stock count does not touch any stock value, tax or margin field. Those hold only
	''' what was loaded or set through their own properties.
	''' </summary>
	Public Property Stock() As Double
		Get
			If Not IsAffected Then
				Return m_Stock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			' The setter makes no range test. A value of -2.5 is stored in m_Stock and placed
			' under "@param_Stock" as -2.5, and Double.NaN or infinity pass through the same way.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Stock") Then
					Throw New ExpressionFoundException("Stock")
				Else
					m_Stock = value
					DirtyFields("Stock") = "Stock"
					AssignmentParams("@param_Stock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' FreeStock is kept apart from Stock. Setting FreeStock to 3 leaves Stock, ReservedFreeStock
	''' and every free-stock value field unchanged.
	''' </summary>
	Public Property FreeStock() As Double
		Get
			If Not IsAffected Then
				Return m_FreeStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeStock") Then
					Throw New ExpressionFoundException("FreeStock")
				Else
					m_FreeStock = value
					DirtyFields("FreeStock") = "FreeStock"
					AssignmentParams("@param_FreeStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' DisStock has its own reserved and temporary counterparts, ReservedDisStock and TempDisStock.
	''' None of the three is adjusted when another is set.
	''' </summary>
	Public Property DisStock() As Double
		Get
			If Not IsAffected Then
				Return m_DisStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DisStock") Then
					Throw New ExpressionFoundException("DisStock")
				Else
					m_DisStock = value
					DirtyFields("DisStock") = "DisStock"
					AssignmentParams("@param_DisStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' TemporaryStock follows the same setter rules as the other quantities. When it is set, only
	''' its own field and its own keys change.
	''' </summary>
	Public Property TemporaryStock() As Double
		Get
			If Not IsAffected Then
				Return m_TemporaryStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
					Throw New ExpressionFoundException("TemporaryStock")
				Else
					m_TemporaryStock = value
					DirtyFields("TemporaryStock") = "TemporaryStock"
					AssignmentParams("@param_TemporaryStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' The code does not link DCTemporaryStock to TemporaryStock. Each has its own field, column
	''' and parameter.
	''' </summary>
	Public Property DCTemporaryStock() As Double
		Get
			If Not IsAffected Then
				Return m_DCTemporaryStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
					Throw New ExpressionFoundException("DCTemporaryStock")
				Else
					m_DCTemporaryStock = value
					DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
					AssignmentParams("@param_DCTemporaryStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' This property does not add GodownStock or VanStock into Stock. A caller that needs a total
	''' has to compute it.
	''' </summary>
	Public Property GodownStock() As Double
		Get
			If Not IsAffected Then
				Return m_GodownStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GodownStock") Then
					Throw New ExpressionFoundException("GodownStock")
				Else
					m_GodownStock = value
					DirtyFields("GodownStock") = "GodownStock"
					AssignmentParams("@param_GodownStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property VanStock() As Double
		Get
			If Not IsAffected Then
				Return m_VanStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_VanStock") Then
					Throw New ExpressionFoundException("VanStock")
				Else
					m_VanStock = value
					DirtyFields("VanStock") = "VanStock"
					AssignmentParams("@param_VanStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Nothing and empty text are both accepted and passed on as given. The setter neither trims
	''' nor checks length.
	''' </summary>
	Public Property BatchDescription() As String
		Get
			If Not IsAffected Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchDescription") Then
					Throw New ExpressionFoundException("BatchDescription")
				Else
					' The string reference is stored as given. Because strings are immutable,
					' nothing the caller does afterwards can alter the stored text.
					m_BatchDescription = value
					DirtyFields("BatchDescription") = "BatchDescription"
					AssignmentParams("@param_BatchDescription") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' A date never loaded from a non-null column, and never set, reads as Date.MinValue. There is
	''' no separate flag, so that value is the only sign the column was null.
	''' </summary>
	Public Property ExpiryDate() As Date
		Get
			If Not IsAffected Then
				Return m_ExpiryDate
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Date)
			' Setting Date.MinValue marks the field and passes that value on, but afterwards the
			' getter's result looks the same as an unset date.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
					Throw New ExpressionFoundException("ExpiryDate")
				Else
					m_ExpiryDate = value
					DirtyFields("ExpiryDate") = "ExpiryDate"
					AssignmentParams("@param_ExpiryDate") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' A tax code of 0 is stored like any other. The setter neither looks up nor checks the code.
	''' </summary>
	Public Property PurchaseTaxCode() As Integer
		Get
			If Not IsAffected Then
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
					Throw New ExpressionFoundException("PurchaseTaxCode")
				Else
					m_PurchaseTaxCode = value
					DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
					AssignmentParams("@param_PurchaseTaxCode") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' PurchasePrice does not depend on PurchaseUnit here. Setting one leaves the other, and every
	''' value and margin field, unchanged.
	''' </summary>
	Public Property PurchasePrice() As Double
		Get
			If Not IsAffected Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
					Throw New ExpressionFoundException("PurchasePrice")
				Else
					m_PurchasePrice = value
					DirtyFields("PurchasePrice") = "PurchasePrice"
					AssignmentParams("@param_PurchasePrice") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' PurchaseUnit is a Double, so fractional units such as 0.5 are stored. Nothing here divides
	''' by it, so 0 is accepted too.
	''' </summary>
	Public Property PurchaseUnit() As Double
		Get
			If Not IsAffected Then
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
					Throw New ExpressionFoundException("PurchaseUnit")
				Else
					m_PurchaseUnit = value
					DirtyFields("PurchaseUnit") = "PurchaseUnit"
					AssignmentParams("@param_PurchaseUnit") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' SalesTaxCode and PurchaseTaxCode are separate Integers. Setting one does not copy its value
	''' to the other.
	''' </summary>
	Public Property SalesTaxCode() As Integer
		Get
			If Not IsAffected Then
				Return m_SalesTaxCode
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
					Throw New ExpressionFoundException("SalesTaxCode")
				Else
					m_SalesTaxCode = value
					DirtyFields("SalesTaxCode") = "SalesTaxCode"
					AssignmentParams("@param_SalesTaxCode") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' SalePrice is independent of MRP, RetailPrice and StockistPrice in this class.
	''' </summary>
	Public Property SalePrice() As Double
		Get
			If Not IsAffected Then
				Return m_SalePrice
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalePrice") Then
					Throw New ExpressionFoundException("SalePrice")
				Else
					' Suppose SetProperties earlier put the text "12" under "@param_SalePrice" and
					' left m_SalePrice as it was. Assigning SalePrice = 10 then sets the field and
					' that key to the Double 10.
					m_SalePrice = value
					DirtyFields("SalePrice") = "SalePrice"
					AssignmentParams("@param_SalePrice") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' SaleUnit, like PurchaseUnit, accepts 0 and fractions without any check.
	''' </summary>
	Public Property SaleUnit() As Double
		Get
			If Not IsAffected Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SaleUnit") Then
					Throw New ExpressionFoundException("SaleUnit")
				Else
					m_SaleUnit = value
					DirtyFields("SaleUnit") = "SaleUnit"
					AssignmentParams("@param_SaleUnit") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' MRP is not compared with or capped against SalePrice or RetailPrice here. A SalePrice above
	''' MRP is stored without error.
	''' </summary>
	Public Property MRP() As Double
		Get
			If Not IsAffected Then
				Return m_MRP
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MRP") Then
					Throw New ExpressionFoundException("MRP")
				Else
					m_MRP = value
					DirtyFields("MRP") = "MRP"
					AssignmentParams("@param_MRP") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' TaxAmount is not recomputed when SalesTaxCode or SalePrice changes. It keeps its own last
	''' value.
	''' </summary>
	Public Property TaxAmount() As Double
		Get
			If Not IsAffected Then
				Return m_TaxAmount
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TaxAmount") Then
					Throw New ExpressionFoundException("TaxAmount")
				Else
					m_TaxAmount = value
					DirtyFields("TaxAmount") = "TaxAmount"
					AssignmentParams("@param_TaxAmount") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' The two surcharge fields are independent. This class applies neither of them to TaxAmount or
	''' ItemCost.
	''' </summary>
	Public Property SurchargeBeforeTax() As Double
		Get
			If Not IsAffected Then
				Return m_SurchargeBeforeTax
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
					Throw New ExpressionFoundException("SurchargeBeforeTax")
				Else
					m_SurchargeBeforeTax = value
					DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
					AssignmentParams("@param_SurchargeBeforeTax") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property SurchargeAfterTax() As Double
		Get
			If Not IsAffected Then
				Return m_SurchargeAfterTax
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
					Throw New ExpressionFoundException("SurchargeAfterTax")
				Else
					m_SurchargeAfterTax = value
					DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
					AssignmentParams("@param_SurchargeAfterTax") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' ItemCost is not recalculated from PurchasePrice, TaxAmount or the surcharges. Each keeps the
	''' value last loaded or set.
	''' </summary>
	Public Property ItemCost() As Double
		Get
			If Not IsAffected Then
				Return m_ItemCost
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ItemCost") Then
					Throw New ExpressionFoundException("ItemCost")
				Else
					m_ItemCost = value
					DirtyFields("ItemCost") = "ItemCost"
					AssignmentParams("@param_ItemCost") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Margin values are stored as given. Nothing in this class derives them from prices, costs or
	''' tax fields, and changing a price leaves them as they were.
	''' </summary>
	Public Property Margin() As Double
		Get
			If Not IsAffected Then
				Return m_Margin
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Margin") Then
					Throw New ExpressionFoundException("Margin")
				Else
					m_Margin = value
					DirtyFields("Margin") = "Margin"
					AssignmentParams("@param_Margin") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' MarginOnCost and MarginOnSale are separate fields, so setting one does not convert it into
	''' the other.
	''' </summary>
	Public Property MarginOnCost() As Double
		Get
			If Not IsAffected Then
				Return m_MarginOnCost
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
					Throw New ExpressionFoundException("MarginOnCost")
				Else
					m_MarginOnCost = value
					DirtyFields("MarginOnCost") = "MarginOnCost"
					AssignmentParams("@param_MarginOnCost") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property MarginOnSale() As Double
		Get
			If Not IsAffected Then
				Return m_MarginOnSale
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
					Throw New ExpressionFoundException("MarginOnSale")
				Else
					m_MarginOnSale = value
					DirtyFields("MarginOnSale") = "MarginOnSale"
					AssignmentParams("@param_MarginOnSale") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' The margins without free stock are not derived from the margins that include it, nor from
	''' FreeStock.
	''' </summary>
	Public Property MarginWithoutFreeOnCost() As Double
		Get
			If Not IsAffected Then
				Return m_MarginWithoutFreeOnCost
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then
					Throw New ExpressionFoundException("MarginWithoutFreeOnCost")
				Else
					m_MarginWithoutFreeOnCost = value
					DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
					AssignmentParams("@param_MarginWithoutFreeOnCost") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property MarginWithoutFreeOnSale() As Double
		Get
			If Not IsAffected Then
				Return m_MarginWithoutFreeOnSale
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then
					Throw New ExpressionFoundException("MarginWithoutFreeOnSale")
				Else
					m_MarginWithoutFreeOnSale = value
					DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
					AssignmentParams("@param_MarginWithoutFreeOnSale") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' PreviousMargin is not filled from Margin when Margin changes. It keeps its own value until
	''' it is loaded or set.
	''' </summary>
	Public Property PreviousMargin() As Double
		Get
			If Not IsAffected Then
				Return m_PreviousMargin
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PreviousMargin") Then
					Throw New ExpressionFoundException("PreviousMargin")
				Else
					m_PreviousMargin = value
					DirtyFields("PreviousMargin") = "PreviousMargin"
					AssignmentParams("@param_PreviousMargin") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' SupplierCode accepts Nothing and empty text alike, and there is no check that it matches any
	''' known supplier.
	''' </summary>
	Public Property SupplierCode() As String
		Get
			If Not IsAffected Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then
					Throw New ExpressionFoundException("SupplierCode")
				Else
					m_SupplierCode = value
					DirtyFields("SupplierCode") = "SupplierCode"
					AssignmentParams("@param_SupplierCode") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' InvoiceNumber is text, so values with leading zeros or letters keep their exact form.
	''' </summary>
	Public Property InvoiceNumber() As String
		Get
			If Not IsAffected Then
				Return m_InvoiceNumber
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
					Throw New ExpressionFoundException("InvoiceNumber")
				Else
					m_InvoiceNumber = value
					DirtyFields("InvoiceNumber") = "InvoiceNumber"
					AssignmentParams("@param_InvoiceNumber") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' InvoiceDate keeps any time of day it is given; the setter does not strip it.
	''' </summary>
	Public Property InvoiceDate() As Date
		Get
			If Not IsAffected Then
				Return m_InvoiceDate
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
					Throw New ExpressionFoundException("InvoiceDate")
				Else
					m_InvoiceDate = value
					DirtyFields("InvoiceDate") = "InvoiceDate"
					AssignmentParams("@param_InvoiceDate") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' GrnNumber and InvoiceNumber are not related in code, so either one can be set without the
	''' other.
	''' </summary>
	Public Property GrnNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_GrnNumber
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrnNumber") Then
					Throw New ExpressionFoundException("GrnNumber")
				Else
					m_GrnNumber = value
					DirtyFields("GrnNumber") = "GrnNumber"
					AssignmentParams("@param_GrnNumber") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' GrnDate is independent of InvoiceDate, and no ordering between them is checked.
	''' </summary>
	Public Property GrnDate() As Date
		Get
			If Not IsAffected Then
				Return m_GrnDate
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrnDate") Then
					Throw New ExpressionFoundException("GrnDate")
				Else
					m_GrnDate = value
					DirtyFields("GrnDate") = "GrnDate"
					AssignmentParams("@param_GrnDate") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Rate1 and Rate2 are each stored as given. Setting one never touches the other.
	''' </summary>
	Public Property Rate1() As Double
		Get
			If Not IsAffected Then
				Return m_Rate1
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Rate1") Then
					Throw New ExpressionFoundException("Rate1")
				Else
					m_Rate1 = value
					DirtyFields("Rate1") = "Rate1"
					AssignmentParams("@param_Rate1") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property Rate2() As Double
		Get
			If Not IsAffected Then
				Return m_Rate2
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Rate2") Then
					Throw New ExpressionFoundException("Rate2")
				Else
					m_Rate2 = value
					DirtyFields("Rate2") = "Rate2"
					AssignmentParams("@param_Rate2") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' ConsumerOffer and OfferDescription are independent. The description is kept even when the
	''' flag is False.
	''' </summary>
	Public Property ConsumerOffer() As Boolean
		Get
			If Not IsAffected Then
				Return m_ConsumerOffer
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
					Throw New ExpressionFoundException("ConsumerOffer")
				Else
					m_ConsumerOffer = value
					DirtyFields("ConsumerOffer") = "ConsumerOffer"
					AssignmentParams("@param_ConsumerOffer") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' OfferDescription can be set while ConsumerOffer is False, and it stays when the flag
	''' changes.
	''' </summary>
	Public Property OfferDescription() As String
		Get
			If Not IsAffected Then
				Return m_OfferDescription
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OfferDescription") Then
					Throw New ExpressionFoundException("OfferDescription")
				Else
					m_OfferDescription = value
					DirtyFields("OfferDescription") = "OfferDescription"
					AssignmentParams("@param_OfferDescription") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' LastReceivedDate is not updated from FirstRecivedDate or GrnDate. Each date is set
	''' separately.
	''' </summary>
	Public Property LastReceivedDate() As Date
		Get
			If Not IsAffected Then
				Return m_LastReceivedDate
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
					Throw New ExpressionFoundException("LastReceivedDate")
				Else
					m_LastReceivedDate = value
					DirtyFields("LastReceivedDate") = "LastReceivedDate"
					AssignmentParams("@param_LastReceivedDate") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' LastSaleDate and FirstSoldDate have no ordering check. A first sale date later than the last
	''' one is accepted.
	''' </summary>
	Public Property LastSaleDate() As Date
		Get
			If Not IsAffected Then
				Return m_LastSaleDate
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LastSaleDate") Then
					Throw New ExpressionFoundException("LastSaleDate")
				Else
					m_LastSaleDate = value
					DirtyFields("LastSaleDate") = "LastSaleDate"
					AssignmentParams("@param_LastSaleDate") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' This spelling is shared by the column name read in SetFieldValuesToFieldMembers, the
	''' DirtyFields key and the parameter name. GetProperties also needs this exact spelling,
	''' because it matches keys to property names.
	''' </summary>
	Public Property FirstRecivedDate() As Date
		Get
			If Not IsAffected Then
				Return m_FirstRecivedDate
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then
					Throw New ExpressionFoundException("FirstRecivedDate")
				Else
					m_FirstRecivedDate = value
					DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
					AssignmentParams("@param_FirstRecivedDate") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' FirstSoldDate reads Date.MinValue until a non-null column or the setter gives it a value.
	''' </summary>
	Public Property FirstSoldDate() As Date
		Get
			If Not IsAffected Then
				Return m_FirstSoldDate
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
					Throw New ExpressionFoundException("FirstSoldDate")
				Else
					m_FirstSoldDate = value
					DirtyFields("FirstSoldDate") = "FirstSoldDate"
					AssignmentParams("@param_FirstSoldDate") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' ExciseDuty is stored as given and is not folded into TaxAmount or ItemCost here.
	''' </summary>
	Public Property ExciseDuty() As Double
		Get
			If Not IsAffected Then
				Return m_ExciseDuty
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
					Throw New ExpressionFoundException("ExciseDuty")
				Else
					m_ExciseDuty = value
					DirtyFields("ExciseDuty") = "ExciseDuty"
					AssignmentParams("@param_ExciseDuty") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' RetailPrice is kept apart from SalePrice and MRP, and changing it leaves RetailMargin
	''' unchanged.
	''' </summary>
	Public Property RetailPrice() As Double
		Get
			If Not IsAffected Then
				Return m_RetailPrice
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RetailPrice") Then
					Throw New ExpressionFoundException("RetailPrice")
				Else
					m_RetailPrice = value
					DirtyFields("RetailPrice") = "RetailPrice"
					AssignmentParams("@param_RetailPrice") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' RetailMargin is not derived from RetailPrice and ItemCost in this class. It holds what was
	''' loaded or set.
	''' </summary>
	Public Property RetailMargin() As Double
		Get
			If Not IsAffected Then
				Return m_RetailMargin
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RetailMargin") Then
					Throw New ExpressionFoundException("RetailMargin")
				Else
					m_RetailMargin = value
					DirtyFields("RetailMargin") = "RetailMargin"
					AssignmentParams("@param_RetailMargin") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' ManufacturingDate is not checked against ExpiryDate, so a manufacturing date after the
	''' expiry date is stored without complaint.
	''' </summary>
	Public Property ManufacturingDate() As Date
		Get
			If Not IsAffected Then
				Return m_ManufacturingDate
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
					Throw New ExpressionFoundException("ManufacturingDate")
				Else
					m_ManufacturingDate = value
					DirtyFields("ManufacturingDate") = "ManufacturingDate"
					AssignmentParams("@param_ManufacturingDate") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' LocationId is an Integer and is not checked against SubLocation or RackCode.
	''' </summary>
	Public Property LocationId() As Integer
		Get
			If Not IsAffected Then
				Return m_LocationId
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LocationId") Then
					Throw New ExpressionFoundException("LocationId")
				Else
					m_LocationId = value
					DirtyFields("LocationId") = "LocationId"
					AssignmentParams("@param_LocationId") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' SubLocation is free text, and Nothing and empty text are both stored.
	''' </summary>
	Public Property SubLocation() As String
		Get
			If Not IsAffected Then
				Return m_SubLocation
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SubLocation") Then
					Throw New ExpressionFoundException("SubLocation")
				Else
					m_SubLocation = value
					DirtyFields("SubLocation") = "SubLocation"
					AssignmentParams("@param_SubLocation") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' IsLocked and BatchLockType are separate fields. Setting one never changes the other.
	''' </summary>
	Public Property IsLocked() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsLocked
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Boolean)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_IsLocked") Then
					Throw New ExpressionFoundException("IsLocked")
				Else
					' No setter in this class reads m_IsLocked, so setting it to True does not
					' stop later setters from changing other fields.
					m_IsLocked = value
					DirtyFields("IsLocked") = "IsLocked"
					AssignmentParams("@param_IsLocked") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Only whole numbers can be stored. Zero is accepted, and nothing in this class divides by
	''' this value.
	''' </summary>
	Public Property ConvFactor() As Integer
		Get
			If Not IsAffected Then
				Return m_ConvFactor
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ConvFactor") Then
					Throw New ExpressionFoundException("ConvFactor")
				Else
					' Negative values are stored as well. For example, -1 is kept in the field and
					' placed under "@param_ConvFactor" as -1.
					m_ConvFactor = value
					DirtyFields("ConvFactor") = "ConvFactor"
					AssignmentParams("@param_ConvFactor") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' The FSF setter follows the common pattern: no range check, and the field and both keys are
	''' updated together.
	''' </summary>
	Public Property FSF() As Double
		Get
			If Not IsAffected Then
				Return m_FSF
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FSF") Then
					Throw New ExpressionFoundException("FSF")
				Else
					m_FSF = value
					DirtyFields("FSF") = "FSF"
					AssignmentParams("@param_FSF") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' CSTStkValue is not computed from the tax or stock value fields here.
	''' </summary>
	Public Property CSTStkValue() As Double
		Get
			If Not IsAffected Then
				Return m_CSTStkValue
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CSTStkValue") Then
					Throw New ExpressionFoundException("CSTStkValue")
				Else
					m_CSTStkValue = value
					DirtyFields("CSTStkValue") = "CSTStkValue"
					AssignmentParams("@param_CSTStkValue") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' The stock value fields are plain stored numbers. They are not recomputed when Stock, prices
	''' or tax codes change.
	''' </summary>
	Public Property GrsStkValueatCost() As Double
		Get
			If Not IsAffected Then
				Return m_GrsStkValueatCost
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then
					Throw New ExpressionFoundException("GrsStkValueatCost")
				Else
					m_GrsStkValueatCost = value
					DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
					AssignmentParams("@param_GrsStkValueatCost") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property GrsStkValueatSale() As Double
		Get
			If Not IsAffected Then
				Return m_GrsStkValueatSale
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then
					Throw New ExpressionFoundException("GrsStkValueatSale")
				Else
					m_GrsStkValueatSale = value
					DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
					AssignmentParams("@param_GrsStkValueatSale") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property GrsStkValueatPurchase() As Double
		Get
			If Not IsAffected Then
				Return m_GrsStkValueatPurchase
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then
					Throw New ExpressionFoundException("GrsStkValueatPurchase")
				Else
					m_GrsStkValueatPurchase = value
					DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
					AssignmentParams("@param_GrsStkValueatPurchase") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' The three Tax stock values are not worked out as Net minus Grs. Each field holds only what
	''' was loaded or set.
	''' </summary>
	Public Property TaxStkValueatCost() As Double
		Get
			If Not IsAffected Then
				Return m_TaxStkValueatCost
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then
					Throw New ExpressionFoundException("TaxStkValueatCost")
				Else
					m_TaxStkValueatCost = value
					DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
					AssignmentParams("@param_TaxStkValueatCost") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property TaxStkValueatSale() As Double
		Get
			If Not IsAffected Then
				Return m_TaxStkValueatSale
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then
					Throw New ExpressionFoundException("TaxStkValueatSale")
				Else
					m_TaxStkValueatSale = value
					DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
					AssignmentParams("@param_TaxStkValueatSale") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property TaxStkValueatPurchase() As Double
		Get
			If Not IsAffected Then
				Return m_TaxStkValueatPurchase
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then
					Throw New ExpressionFoundException("TaxStkValueatPurchase")
				Else
					m_TaxStkValueatPurchase = value
					DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
					AssignmentParams("@param_TaxStkValueatPurchase") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' A Net stock value can differ from its Grs value plus its Tax value, because the class never
	''' computes or checks either side.
	''' </summary>
	Public Property NetStkValueatCost() As Double
		Get
			If Not IsAffected Then
				Return m_NetStkValueatCost
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then
					Throw New ExpressionFoundException("NetStkValueatCost")
				Else
					m_NetStkValueatCost = value
					DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
					AssignmentParams("@param_NetStkValueatCost") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property NetStkValueatSale() As Double
		Get
			If Not IsAffected Then
				Return m_NetStkValueatSale
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then
					Throw New ExpressionFoundException("NetStkValueatSale")
				Else
					m_NetStkValueatSale = value
					DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
					AssignmentParams("@param_NetStkValueatSale") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property NetStkValueatPurchase() As Double
		Get
			If Not IsAffected Then
				Return m_NetStkValueatPurchase
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then
					Throw New ExpressionFoundException("NetStkValueatPurchase")
				Else
					m_NetStkValueatPurchase = value
					DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
					AssignmentParams("@param_NetStkValueatPurchase") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' RackCode is an Integer. A column with a fractional value is rounded on load, as with the
	''' other Integer fields.
	''' </summary>
	Public Property RackCode() As Integer
		Get
			If Not IsAffected Then
				Return m_RackCode
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RackCode") Then
					Throw New ExpressionFoundException("RackCode")
				Else
					m_RackCode = value
					DirtyFields("RackCode") = "RackCode"
					AssignmentParams("@param_RackCode") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' TempFreeStock is separate from FreeStock and ReservedFreeStock, and none of the three moves
	''' a quantity to another.
	''' </summary>
	Public Property TempFreeStock() As Double
		Get
			If Not IsAffected Then
				Return m_TempFreeStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TempFreeStock") Then
					Throw New ExpressionFoundException("TempFreeStock")
				Else
					m_TempFreeStock = value
					DirtyFields("TempFreeStock") = "TempFreeStock"
					AssignmentParams("@param_TempFreeStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property TempDisStock() As Double
		Get
			If Not IsAffected Then
				Return m_TempDisStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TempDisStock") Then
					Throw New ExpressionFoundException("TempDisStock")
				Else
					m_TempDisStock = value
					DirtyFields("TempDisStock") = "TempDisStock"
					AssignmentParams("@param_TempDisStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' BatchId is set independently of BatchCode and AlphaBatchID, and changing it does not change
	''' either of them.
	''' </summary>
	Public Property BatchId() As Integer
		Get
			If Not IsAffected Then
				Return m_BatchId
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchId") Then
					Throw New ExpressionFoundException("BatchId")
				Else
					m_BatchId = value
					DirtyFields("BatchId") = "BatchId"
					AssignmentParams("@param_BatchId") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' StockistPrice is independent of the other price fields and has no range check.
	''' </summary>
	Public Property StockistPrice() As Double
		Get
			If Not IsAffected Then
				Return m_StockistPrice
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_StockistPrice") Then
					Throw New ExpressionFoundException("StockistPrice")
				Else
					m_StockistPrice = value
					DirtyFields("StockistPrice") = "StockistPrice"
					AssignmentParams("@param_StockistPrice") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' BatchLockType takes any Integer, and setting it leaves IsLocked as it was.
	''' </summary>
	Public Property BatchLockType() As Integer
		Get
			If Not IsAffected Then
				Return m_BatchLockType
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchLockType") Then
					Throw New ExpressionFoundException("BatchLockType")
				Else
					m_BatchLockType = value
					DirtyFields("BatchLockType") = "BatchLockType"
					AssignmentParams("@param_BatchLockType") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Attribute1 to Attribute5 follow identical rules: free text, Nothing allowed, and no trimming
	''' or length check.
	''' </summary>
	Public Property Attribute1() As String
		Get
			If Not IsAffected Then
				Return m_Attribute1
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Attribute1") Then
					Throw New ExpressionFoundException("Attribute1")
				Else
					m_Attribute1 = value
					DirtyFields("Attribute1") = "Attribute1"
					AssignmentParams("@param_Attribute1") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property Attribute2() As String
		Get
			If Not IsAffected Then
				Return m_Attribute2
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Attribute2") Then
					Throw New ExpressionFoundException("Attribute2")
				Else
					m_Attribute2 = value
					DirtyFields("Attribute2") = "Attribute2"
					AssignmentParams("@param_Attribute2") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property Attribute3() As String
		Get
			If Not IsAffected Then
				Return m_Attribute3
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Attribute3") Then
					Throw New ExpressionFoundException("Attribute3")
				Else
					m_Attribute3 = value
					DirtyFields("Attribute3") = "Attribute3"
					AssignmentParams("@param_Attribute3") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property Attribute4() As String
		Get
			If Not IsAffected Then
				Return m_Attribute4
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Attribute4") Then
					Throw New ExpressionFoundException("Attribute4")
				Else
					m_Attribute4 = value
					DirtyFields("Attribute4") = "Attribute4"
					AssignmentParams("@param_Attribute4") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property Attribute5() As String
		Get
			If Not IsAffected Then
				Return m_Attribute5
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Attribute5") Then
					Throw New ExpressionFoundException("Attribute5")
				Else
					m_Attribute5 = value
					DirtyFields("Attribute5") = "Attribute5"
					AssignmentParams("@param_Attribute5") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' The capitalisation "ID" here differs from BatchId. Reflection lookups in GetProperties are
	''' case-sensitive, so keys must use each name exactly.
	''' </summary>
	Public Property AlphaBatchID() As String
		Get
			If Not IsAffected Then
				Return m_AlphaBatchID
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AlphaBatchID") Then
					Throw New ExpressionFoundException("AlphaBatchID")
				Else
					m_AlphaBatchID = value
					DirtyFields("AlphaBatchID") = "AlphaBatchID"
					AssignmentParams("@param_AlphaBatchID") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Like the other value fields, these free-stock values are stored as given and never derived
	''' from FreeStock here.
	''' </summary>
	Public Property FreeStockValueatCost() As Double
		Get
			If Not IsAffected Then
				Return m_FreeStockValueatCost
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeStockValueatCost") Then
					Throw New ExpressionFoundException("FreeStockValueatCost")
				Else
					m_FreeStockValueatCost = value
					DirtyFields("FreeStockValueatCost") = "FreeStockValueatCost"
					AssignmentParams("@param_FreeStockValueatCost") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Free-stock tax at cost is not derived here from FreeStockValueatCost or the tax codes.
	''' </summary>
	Public Property FreeStockTaxatCost() As Double
		Get
			If Not IsAffected Then
				Return m_FreeStockTaxatCost
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeStockTaxatCost") Then
					Throw New ExpressionFoundException("FreeStockTaxatCost")
				Else
					m_FreeStockTaxatCost = value
					DirtyFields("FreeStockTaxatCost") = "FreeStockTaxatCost"
					AssignmentParams("@param_FreeStockTaxatCost") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' The free-stock values at purchase price and at sale price are stored side by side with no
	''' link between them.
	''' </summary>
	Public Property FreeStockValueatPurchaseprice() As Double
		Get
			If Not IsAffected Then
				Return m_FreeStockValueatPurchaseprice
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeStockValueatPurchaseprice") Then
					Throw New ExpressionFoundException("FreeStockValueatPurchaseprice")
				Else
					m_FreeStockValueatPurchaseprice = value
					DirtyFields("FreeStockValueatPurchaseprice") = "FreeStockValueatPurchaseprice"
					AssignmentParams("@param_FreeStockValueatPurchaseprice") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property FreeStockValueatSaleprice() As Double
		Get
			If Not IsAffected Then
				Return m_FreeStockValueatSaleprice
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeStockValueatSaleprice") Then
					Throw New ExpressionFoundException("FreeStockValueatSaleprice")
				Else
					m_FreeStockValueatSaleprice = value
					DirtyFields("FreeStockValueatSaleprice") = "FreeStockValueatSaleprice"
					AssignmentParams("@param_FreeStockValueatSaleprice") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	Public Property FreeStockTaxatPurchaseprice() As Double
		Get
			If Not IsAffected Then
				Return m_FreeStockTaxatPurchaseprice
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeStockTaxatPurchaseprice") Then
					Throw New ExpressionFoundException("FreeStockTaxatPurchaseprice")
				Else
					m_FreeStockTaxatPurchaseprice = value
					DirtyFields("FreeStockTaxatPurchaseprice") = "FreeStockTaxatPurchaseprice"
					AssignmentParams("@param_FreeStockTaxatPurchaseprice") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' FreeStockTaxatSalePrice has a capital P, unlike FreeStockValueatSaleprice. GetProperties
	''' matches names case-sensitively, so a key must follow each spelling exactly.
	''' </summary>
	Public Property FreeStockTaxatSalePrice() As Double
		Get
			If Not IsAffected Then
				Return m_FreeStockTaxatSalePrice
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeStockTaxatSalePrice") Then
					Throw New ExpressionFoundException("FreeStockTaxatSalePrice")
				Else
					m_FreeStockTaxatSalePrice = value
					DirtyFields("FreeStockTaxatSalePrice") = "FreeStockTaxatSalePrice"
					AssignmentParams("@param_FreeStockTaxatSalePrice") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Reserved quantities are not checked against Stock, FreeStock or DisStock. Any value,
	''' including a negative one, is stored.
	''' </summary>
	Public Property ReservedStock() As Double
		Get
			If Not IsAffected Then
				Return m_ReservedStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReservedStock") Then
					Throw New ExpressionFoundException("ReservedStock")
				Else
					m_ReservedStock = value
					DirtyFields("ReservedStock") = "ReservedStock"
					AssignmentParams("@param_ReservedStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' ReservedFreeStock is not checked against FreeStock, so a reserve larger than the free stock
	''' is stored.
	''' </summary>
	Public Property ReservedFreeStock() As Double
		Get
			If Not IsAffected Then
				Return m_ReservedFreeStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReservedFreeStock") Then
					Throw New ExpressionFoundException("ReservedFreeStock")
				Else
					m_ReservedFreeStock = value
					DirtyFields("ReservedFreeStock") = "ReservedFreeStock"
					AssignmentParams("@param_ReservedFreeStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' ReservedDisStock is not checked against DisStock or TempDisStock.
	''' </summary>
	Public Property ReservedDisStock() As Double
		Get
			If Not IsAffected Then
				Return m_ReservedDisStock
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReservedDisStock") Then
					Throw New ExpressionFoundException("ReservedDisStock")
				Else
					m_ReservedDisStock = value
					DirtyFields("ReservedDisStock") = "ReservedDisStock"
					AssignmentParams("@param_ReservedDisStock") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' Stored as a plain Integer. No Boolean conversion is applied to it, either on load or when
	''' set.
	''' </summary>
	Public Property StockExist() As Integer
		Get
			If Not IsAffected Then
				Return m_StockExist
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_StockExist") Then
					Throw New ExpressionFoundException("StockExist")
				Else
					m_StockExist = value
					DirtyFields("StockExist") = "StockExist"
					AssignmentParams("@param_StockExist") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

	''' <summary>
	''' OrgCode is an ordinary Integer property. No code in this class filters or checks anything by
	''' its value.
	''' </summary>
	Public Property OrgCode() As Integer
		Get
			If Not IsAffected Then
				Return m_OrgCode
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Get
		Set(ByVal value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OrgCode") Then
					Throw New ExpressionFoundException("OrgCode")
				Else
					m_OrgCode = value
					DirtyFields("OrgCode") = "OrgCode"
					AssignmentParams("@param_OrgCode") = value
				End If
			Else
				Throw New NoCurrentL_BatchException
			End If
		End Set
	End Property

#End Region
	
    ' The constructor of the object
    Protected Sub New( Connection as System.Data.IDbConnection, Optional Transaction as System.Data.IDbTransaction = Nothing)
        ' Connection and Transaction pass to the base unchanged. Transaction may be left as
        ' Nothing.
        MyBase.New(Connection, Transaction)
        ' Table is assigned only after the base constructor has returned, so anything the base
        ' constructor does runs before Table holds this name.
        Table = "L_Batches"
    End Sub

    ' The constructor of the object
    Protected Sub New( ByVal Condition As String, Connection As System.Data.IDbConnection, Optional Transaction As System.Data.IDbTransaction = Nothing, Optional IsLockRequired As Boolean = FALSE)
        ' Condition, Connection, Transaction and IsLockRequired pass to the base unchanged.
        ' Transaction may be Nothing, and IsLockRequired defaults to False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, Table is set after MyBase.New, including any work the base
        ' does with Condition and IsLockRequired.
        Table = "L_Batches"
    End Sub

	' This protected method sets the Fields with values from database
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader as System.Data.IDataReader)
        ' Every column is looked up by name, so the reader must return all of the columns below.
        ' GetOrdinal throws IndexOutOfRangeException for a missing one, and the fields read before
        ' it have already been overwritten by then.
        Try
		' A null column is skipped, not reset. If the same object is filled from a second row, a
		' field whose column is null there keeps the value from the first row. On a fresh object
		' it keeps the type default instead.
		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then 
			' CType on the boxed column value converts rather than casts. A decimal or floating
			' column is rounded to Integer with banker's rounding, so 2.5 becomes 2 and 3.5
			' becomes 4. A value outside the Integer range throws OverflowException.
			m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")),Integer)
		End If
		' The null test and the read each call GetOrdinal with the same name, so a renamed column
		' must be changed in both calls. The fields are Private, so an override of this
		' Overridable method can fill them only by calling MyBase.SetFieldValuesToFieldMembers.
		If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then 
			m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")),Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then 
			' Any numeric column type is accepted here. A string column is parsed with the current
			' culture, so "1,5" and "1.5" read differently depending on regional settings, and
			' text that is not a number throws InvalidCastException.
			m_Stock = CType(Reader.GetValue(Reader.GetOrdinal("Stock")),Double)
		End If
		' A decimal column converts to the nearest Double, so a stored 0.1 reads back as the
		' Double closest to 0.1, not as an exact tenth.
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then 
			m_FreeStock = CType(Reader.GetValue(Reader.GetOrdinal("FreeStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DisStock")) Then 
			m_DisStock = CType(Reader.GetValue(Reader.GetOrdinal("DisStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then 
			m_TemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("TemporaryStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")) Then 
			m_DCTemporaryStock = CType(Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GodownStock")) Then 
			m_GodownStock = CType(Reader.GetValue(Reader.GetOrdinal("GodownStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("VanStock")) Then 
			m_VanStock = CType(Reader.GetValue(Reader.GetOrdinal("VanStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then 
			' A column that is not text is turned into its text form here instead of failing.
			m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then 
			' A string column is parsed with the current culture here. Text that does not parse as
			' a date throws InvalidCastException.
			m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")),Date)
		End If
		' A decimal column holding 7.5 arrives as 8, and one holding 6.5 arrives as 6, since both
		' are rounded to the even neighbour.
		If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then 
			m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")),Integer)
		End If
		' A decimal value with more significant digits than a Double carries, about 15 to 17,
		' loses its lowest digits when it arrives here.
		If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then 
			m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then 
			m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")),Double)
		End If
		' A string column holding "12" converts to 12, while "12a" throws InvalidCastException and
		' stops the load at this field.
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then 
			m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")),Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then 
			m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then 
			m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")),Double)
		End If
		' A null MRP column leaves 0 on a fresh object, which looks the same as a stored 0.
		If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then 
			m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then 
			m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then 
			m_SurchargeBeforeTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then 
			m_SurchargeAfterTax = CType(Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then 
			m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")),Double)
		End If
		' The margin columns are copied as stored, with no percentage scaling, so a column value
		' of 12.5 reads as 12.5.
		If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then 
			m_Margin = CType(Reader.GetValue(Reader.GetOrdinal("Margin")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then 
			m_MarginOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnCost")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then 
			m_MarginOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginOnSale")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost")) Then 
			m_MarginWithoutFreeOnCost = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale")) Then 
			m_MarginWithoutFreeOnSale = CType(Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin")) Then 
			m_PreviousMargin = CType(Reader.GetValue(Reader.GetOrdinal("PreviousMargin")),Double)
		End If
		' A numeric SupplierCode column holding 42 arrives as the text "42".
		If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then 
			m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then 
			m_InvoiceNumber = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNumber")),String)
		End If
		' A date-and-time column passes through with its time of day intact.
		If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then 
			m_InvoiceDate = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")),Date)
		End If
		' A 64-bit column holding a value above 2147483647 throws OverflowException here, after
		' every field read before it has already been overwritten.
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then 
			m_GrnNumber = CType(Reader.GetValue(Reader.GetOrdinal("GrnNumber")),Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then 
			m_GrnDate = CType(Reader.GetValue(Reader.GetOrdinal("GrnDate")),Date)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then 
			m_Rate1 = CType(Reader.GetValue(Reader.GetOrdinal("Rate1")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then 
			m_Rate2 = CType(Reader.GetValue(Reader.GetOrdinal("Rate2")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then 
			' A numeric column gives True for any non-zero value. A string column must read as
			' True, False or a number, otherwise InvalidCastException is thrown.
			m_ConsumerOffer = CType(Reader.GetValue(Reader.GetOrdinal("ConsumerOffer")),Boolean)
		End If
		' OfferDescription is read whether or not ConsumerOffer came back True, so the description
		' of a disabled offer is still loaded.
		If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then 
			m_OfferDescription = CType(Reader.GetValue(Reader.GetOrdinal("OfferDescription")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then 
			m_LastReceivedDate = CType(Reader.GetValue(Reader.GetOrdinal("LastReceivedDate")),Date)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then 
			m_LastSaleDate = CType(Reader.GetValue(Reader.GetOrdinal("LastSaleDate")),Date)
		End If
		' A column with exactly this spelling must be in the result set. If the column is spelled
		' any other way, GetOrdinal throws and the load stops here.
		If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then 
			m_FirstRecivedDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate")),Date)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then 
			m_FirstSoldDate = CType(Reader.GetValue(Reader.GetOrdinal("FirstSoldDate")),Date)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then 
			m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then 
			m_RetailPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailPrice")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then 
			m_RetailMargin = CType(Reader.GetValue(Reader.GetOrdinal("RetailMargin")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then 
			m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")),Date)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then 
			' If a first row gives LocationId 3 and a second row gives null, the field still reads
			' 3 after the second load.
			m_LocationId = CType(Reader.GetValue(Reader.GetOrdinal("LocationId")),Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then 
			m_SubLocation = CType(Reader.GetValue(Reader.GetOrdinal("SubLocation")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then 
			' Converted the same way as ConsumerOffer: any non-zero number reads as True.
			m_IsLocked = CType(Reader.GetValue(Reader.GetOrdinal("IsLocked")),Boolean)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then 
			' Rounded to Integer as described for BatchCode, so a stored 2.5 arrives as 2.
			m_ConvFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConvFactor")),Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then 
			m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then 
			m_CSTStkValue = CType(Reader.GetValue(Reader.GetOrdinal("CSTStkValue")),Double)
		End If
		' The nine stock value columns are read one after another. A failure in one leaves the
		' earlier ones loaded and the later ones as they were.
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then 
			m_GrsStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale")) Then 
			m_GrsStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase")) Then 
			m_GrsStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost")) Then 
			m_TaxStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale")) Then 
			m_TaxStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase")) Then 
			m_TaxStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost")) Then 
			m_NetStkValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale")) Then 
			m_NetStkValueatSale = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase")) Then 
			m_NetStkValueatPurchase = CType(Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase")),Double)
		End If
		' A decimal RackCode of 4.5 arrives as 4, by the same rounding to the even neighbour used
		' for the other Integer columns.
		If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then 
			m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")),Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TempFreeStock")) Then 
			m_TempFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("TempFreeStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TempDisStock")) Then 
			m_TempDisStock = CType(Reader.GetValue(Reader.GetOrdinal("TempDisStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchId")) Then 
			' Read like every other Integer column. A null leaves the earlier value, 0 on a fresh
			' object.
			m_BatchId = CType(Reader.GetValue(Reader.GetOrdinal("BatchId")),Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("StockistPrice")) Then 
			m_StockistPrice = CType(Reader.GetValue(Reader.GetOrdinal("StockistPrice")),Double)
		End If
		' A byte or 16-bit column widens to Integer without change, so a stored 2 arrives as 2.
		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockType")) Then 
			m_BatchLockType = CType(Reader.GetValue(Reader.GetOrdinal("BatchLockType")),Integer)
		End If
		' An Attribute column that is null keeps the field at Nothing on a fresh object, not at
		' empty text.
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute1")) Then 
			m_Attribute1 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute1")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute2")) Then 
			m_Attribute2 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute2")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute3")) Then 
			m_Attribute3 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute3")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute4")) Then 
			m_Attribute4 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute4")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute5")) Then 
			m_Attribute5 = CType(Reader.GetValue(Reader.GetOrdinal("Attribute5")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("AlphaBatchID")) Then 
			' Kept as text, so leading zeros and letters in the column survive as they are.
			m_AlphaBatchID = CType(Reader.GetValue(Reader.GetOrdinal("AlphaBatchID")),String)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatCost")) Then 
			m_FreeStockValueatCost = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockValueatCost")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatCost")) Then 
			m_FreeStockTaxatCost = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatCost")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatPurchaseprice")) Then 
			m_FreeStockValueatPurchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockValueatPurchaseprice")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatSaleprice")) Then 
			m_FreeStockValueatSaleprice = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockValueatSaleprice")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatPurchaseprice")) Then 
			m_FreeStockTaxatPurchaseprice = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatPurchaseprice")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatSalePrice")) Then 
			m_FreeStockTaxatSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatSalePrice")),Double)
		End If
		' Reserved quantities are loaded without any comparison to the stock columns, so a reserve
		' above Stock is kept as read.
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedStock")) Then 
			m_ReservedStock = CType(Reader.GetValue(Reader.GetOrdinal("ReservedStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedFreeStock")) Then 
			m_ReservedFreeStock = CType(Reader.GetValue(Reader.GetOrdinal("ReservedFreeStock")),Double)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedDisStock")) Then 
			m_ReservedDisStock = CType(Reader.GetValue(Reader.GetOrdinal("ReservedDisStock")),Double)
		End If
		' If StockExist arrives as a Boolean column, CType follows the Visual Basic conversion of
		' Boolean to Integer, so True becomes -1 rather than 1 and False becomes 0.
		If Not Reader.IsDBNull(Reader.GetOrdinal("StockExist")) Then 
			m_StockExist = CType(Reader.GetValue(Reader.GetOrdinal("StockExist")),Integer)
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("OrgCode")) Then 
			' The last column read. If any earlier column is missing, the exception comes before
			' this point and this field stays as it was.
			m_OrgCode = CType(Reader.GetValue(Reader.GetOrdinal("OrgCode")),Integer)
		End If

		Catch e As Exception
			' Throw the exception to the caller
			Throw e
		End Try
	End Sub
	
	''' <summary>
	''' Writes only the save lists, never the backing fields. After this call the getters still
	''' return the old values. Unlike the property setters, it checks neither IsAffected nor
	''' ExpressionParams, so a key is accepted even when ExpressionParams already holds its
	''' parameter. An empty table changes nothing.
	''' </summary>
	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		' Replace removes only the ordinary space character. A key with a tab or another
		' whitespace character keeps it, and the resulting parameter name matches no property
		' here.
		Dim KeyName As String
		
		' Two keys that differ only in spaces, such as "Sale Price" and "SalePrice", land on the
		' same entries, and the one enumerated later wins; Hashtable order is not defined. An
		' exception partway through leaves the keys already handled recorded, because nothing is
		' rolled back.
		Try
			' Set the fields with values in the hashtable
			For Each KeyName In PropertyTable.Keys
				' Every key is marked as changed, whether or not its value differs and whether or
				' not a property of that name exists; keys are not checked against this class.
				' Keys must be strings, since each one is assigned to a String variable.
				DirtyFields(Replace(KeyName.ToString," ","")) = Replace(KeyName.ToString," ","")
				' Spaces are stripped from both the parameter name and the DirtyFields key. For the
				' key "Sale Price" this records DirtyFields("SalePrice") and
				' AssignmentParams("@param_SalePrice"). The value goes in as it is, with no
				' conversion to the type of the matching property.
				AssignmentParams("@param_" & Replace(KeyName.ToString," ","")) = PropertyTable(KeyName)
			Next
				
		Catch e As Exception
			' Throw the exception to the caller
			Throw e
		End Try
	
	End Sub

	''' <summary>
	''' Fills in a value for each key already present in PropertyTable by reading the property of
	''' that name through reflection. The keys decide which properties are read, and no other
	''' entries are added. Names are matched on the runtime type after removing spaces, and the
	''' match is case-sensitive, so "AlphaBatchID" and "BatchId" must be written exactly so.
	''' Properties declared by a derived class are found too. Only the values change; the table
	''' reference is not replaced.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		' A key keeps its spaces in the table; only the lookup removes them. So the key "Sale
		' Price" receives the value of SalePrice but stays stored as "Sale Price".
		Dim KeyName As String
		' GetProperty with only a name looks at public properties alone, so a key that names a
		' Protected or Private property ends in PropertyNotFoundException.
		Dim thisProperty As System.Reflection.PropertyInfo
		' The exception text and type name say L_Batch whatever derived type thisType holds.
		Dim thisType As System.Type
		' tempTable also keeps the original values, but the second loop reads only its keys. The
		' values in PropertyTable are replaced from the properties, not from tempTable.
		Dim tempTable As New Hashtable

		' tempTable.Add cannot meet a duplicate here, because each key arrives once from a
		' Hashtable, and a Hashtable holds no null keys, so Replace always receives text.
		Try
			' Values written back are the property results as objects. An unset Date property puts
			' Date.MinValue in the table, an unset String property puts Nothing, and a Double
			' property puts its Double.
			thisType = Me.GetType()
			' The keys are copied first because the second loop writes back into PropertyTable. A
			' Hashtable key enumerator throws InvalidOperationException once the table is
			' modified, even when only the value of an existing key is replaced.
			For Each KeyName In PropertyTable.Keys
				' Copy the fields and their values from propertytable to temptable
				tempTable.Add(KeyName, PropertyTable(KeyName))
			Next

			' Values are written back one key at a time. If a later key has no matching property,
			' PropertyNotFoundException is thrown after the earlier keys were already overwritten,
			' leaving the table partly filled. Hashtable order is not defined, so which keys were
			' filled cannot be predicted. A getter that throws NoCurrentL_BatchException while
			' IsAffected is True stops the loop the same way.
			For Each KeyName In tempTable.Keys
	
				' Get the propertyinfo object for a specific property
				thisProperty = thisType.GetProperty(Replace(KeyName, " ", ""))
				
				' If the property is found, get the value from that property
				' else throw an exception.
				If Not (thisProperty Is Nothing) Then
					' Assign the value of the field into hashtable
					PropertyTable(KeyName) = thisProperty.GetValue(Me, Nothing)
				Else
					' Throw an exception
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(KeyName, " ", "") & " in type L_Batch", Replace(KeyName, " ", ""), "L_Batch")
				End If
			Next

		Catch e As Exception
			' Throw the exception to the caller
			Throw e
		End Try
	End Sub

End Class
