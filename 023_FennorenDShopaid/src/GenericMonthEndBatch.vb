Imports Fennoren
''' <summary>
''' Base for one row of the MonthEndBatches table. Being MustInherit, it is created only through
''' derived classes, using the protected constructors below. All fields declared here are numbers,
''' Booleans, strings or DateTime values, so each carries its own data when the object is
''' serialized.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMonthEndBatch
Inherits Fennoren.GenericWrapper
#Region "Variable delarations of Fields"
''' <summary>
''' Until a load or a property set replaces them, these fields hold their type defaults. The getters
''' return those defaults without complaint whenever IsAffected is False.
''' </summary>
Private m_MonthofStatistics As DateTime
''' <summary>
''' Every field below is Private, so a derived class can reach it only through its property and the
''' IsAffected guard there. Within this class, a field is written only by its own property setter or
''' by SetFieldValuesToFieldMembers, so a change to a field's type has to be matched in those two
''' places.
''' </summary>
Private m_BatchCode As Integer
''' <summary>
''' ProductCode and BatchCode are separate Integers, and nothing here ties a batch code to a
''' product. Any pairing, such as product 7 with batch 7 or with batch 9000, is stored exactly as
''' given.
''' </summary>
Private m_ProductCode As Integer
''' <summary>
''' Quantities are Double, so a fractional amount such as 2.5 units stays 2.5. A column loaded into
''' one of the Integer code fields would be rounded instead.
''' </summary>
Private m_Stock As Double
Private m_FreeStock As Double
Private m_DisStock As Double
Private m_TemporaryStock As Double
Private m_DCTemporaryStock As Double
''' <summary>
''' GodownStock and VanStock are held apart from Stock, and no field here is the sum of the others.
''' Stock 10, GodownStock 4 and VanStock 3 are stored as those three numbers, and nothing checks
''' whether they add up.
''' </summary>
Private m_GodownStock As Double
Private m_VanStock As Double
''' <summary>
''' String fields start as Nothing, not as text, so a getter on a freshly built object returns
''' Nothing. A caller that calls Length or Trim on the result gets a NullReferenceException unless
''' it allows for that.
''' </summary>
Private m_BatchDescription As String
''' <summary>
''' A DateTime carries a Kind along with its ticks. Neither the setter nor the load converts between
''' local and universal time, so a value is kept and saved with whatever Kind it arrived with.
''' </summary>
Private m_ExpiryDate As DateTime
''' <summary>
''' Tax codes are plain Integers. The class does not look a code up, and it does not check that
''' PurchaseTaxCode or SalesTaxCode refer to anything.
''' </summary>
Private m_PurchaseTaxCode As Integer
Private m_PurchasePrice As Double
''' <summary>
''' PurchaseUnit and SaleUnit are Double rather than Integer, so they can hold a fractional unit
''' such as 0.5. ConvFactor, declared further down, is an Integer and cannot.
''' </summary>
Private m_PurchaseUnit As Double
Private m_SalesTaxCode As Integer
''' <summary>
''' SalePrice, MRP, RetailPrice and StockistPrice are four separate Doubles. No ordering between
''' them is enforced, so a sale price of 120 against an MRP of 100 is stored like any other pair.
''' </summary>
Private m_SalePrice As Double
Private m_SaleUnit As Double
Private m_MRP As Double
''' <summary>
''' TaxAmount sits beside the two tax codes but is not recomputed when a code or a price changes. It
''' holds the last value loaded or set.
''' </summary>
Private m_TaxAmount As Double
Private m_SurchargeBeforeTax As Double
Private m_SurchargeAfterTax As Double
''' <summary>
''' ItemCost, AdditionalCost and OriginalItemCost are three independent Doubles. ItemCost is never
''' computed from the other two anywhere in this class.
''' </summary>
Private m_ItemCost As Double
Private m_Margin As Double
Private m_MarginOnCost As Double
Private m_MarginOnSale As Double
Private m_MarginWithoutFreeOnCost As Double
Private m_MarginWithoutFreeOnSale As Double
''' <summary>
''' No setter here copies Margin into PreviousMargin. PreviousMargin changes only when it is set or
''' loaded itself.
''' </summary>
Private m_PreviousMargin As Double
''' <summary>
''' Unlike ProductCode, SupplierCode is text. Comparing it with a numeric code needs an explicit
''' conversion by the caller.
''' </summary>
Private m_SupplierCode As String
Private m_InvoiceNumber As String
Private m_InvoiceDate As DateTime
''' <summary>
''' GrnNumber is an Integer while InvoiceNumber is a String, so only InvoiceNumber can carry
''' letters, separators or leading zeros.
''' </summary>
Private m_GrnNumber As Integer
Private m_GrnDate As DateTime
''' <summary>
''' Rate1, Rate2 and OriginalRate are independent Doubles, and setting one never touches the others.
''' </summary>
Private m_Rate1 As Double
Private m_Rate2 As Double
Private m_ConsumerOffer As Boolean
Private m_OfferDescription As String
Private m_LastReceivedDate As DateTime
Private m_LastSaleDate As DateTime
''' <summary>
''' Nothing here compares FirstRecivedDate with LastReceivedDate, or FirstSoldDate with
''' LastSaleDate. A first date later than the matching last date is stored as given.
''' </summary>
Private m_FirstRecivedDate As DateTime
Private m_FirstSoldDate As DateTime
''' <summary>
''' ExciseDuty is a Double kept apart from TaxAmount and the surcharges. None of them is added into
''' ItemCost or a price by this class.
''' </summary>
Private m_ExciseDuty As Double
Private m_RetailPrice As Double
Private m_RetailMargin As Double
Private m_ManufacturingDate As DateTime
''' <summary>
''' LocationId is an Integer and SubLocation is text, and no link between them is checked. Any
''' SubLocation can be stored with any LocationId.
''' </summary>
Private m_LocationId As Integer
Private m_SubLocation As String
Private m_IsLocked As Boolean
Private m_ConvFactor As Integer
Private m_FSF As Double
''' <summary>
''' The ten stock value fields from CSTStkValue to NetStkValueatPurchase are stored side by side
''' with no arithmetic check between them. Gross 100, tax 12 and net 50 would be kept exactly as
''' given.
''' </summary>
Private m_CSTStkValue As Double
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
''' RackCode is a separate Integer from SubLocation, so setting one leaves the other as it was.
''' </summary>
Private m_RackCode As Integer
''' <summary>
''' TempFreeStock and TempDisStock are separate fields from FreeStock and DisStock. Nothing moves a
''' quantity from the temporary fields into the main ones.
''' </summary>
Private m_TempFreeStock As Double
Private m_TempDisStock As Double
Private m_BatchId As Integer
Private m_StockistPrice As Double
Private m_BatchLockType As Integer
''' <summary>
''' The five Attribute fields are free text with no meaning assigned in this class. Each is loaded,
''' set and saved under its own name, independently of the rest.
''' </summary>
Private m_Attribute1 As String
Private m_Attribute2 As String
Private m_Attribute3 As String
Private m_Attribute4 As String
Private m_Attribute5 As String
''' <summary>
''' AlphaBatchID is text, held apart from the Integer BatchId and BatchCode, so it can carry letters
''' that those two cannot.
''' </summary>
Private m_AlphaBatchID As String
Private m_FreeStockValueatCost As Double
Private m_FreeStockTaxatCost As Double
Private m_FreeStockValueatPurchaseprice As Double
Private m_FreeStockValueatSaleprice As Double
Private m_FreeStockTaxatPurchaseprice As Double
Private m_FreeStockTaxatSalePrice As Double
Private m_ReservedStock As Double
Private m_ReservedFreeStock As Double
Private m_ReservedDisStock As Double
Private m_StockExist As Integer
''' <summary>
''' StockCorrection is an Integer while CountedStock and StockDiscrepancy are Double. It holds whole
''' numbers only, and a fractional column value loaded into it is rounded.
''' </summary>
Private m_StockCorrection As Integer
Private m_CountedStock As Double
Private m_StockDiscrepancy As Double
''' <summary>
''' This is a Boolean flag that is stored and saved as given. No method in this class creates a
''' batch or splits a quantity when it is True.
''' </summary>
Private m_LooseQtyasNewBatch As Boolean
''' <summary>
''' WebBatchCode is yet another Integer code, independent of BatchCode and BatchId. Changing one
''' never changes the others.
''' </summary>
Private m_WebBatchCode As Integer
Private m_OriginalRate As Double
''' <summary>
''' PriceRevisionCode is an Integer with no lookup. Changing it does not reset OriginalRate or any
''' price.
''' </summary>
Private m_PriceRevisionCode As Integer
Private m_AdditionalCost As Double
Private m_OriginalItemCost As Double
''' <summary>
''' The fields, the properties and the column reads in SetFieldValuesToFieldMembers all follow the
''' same order. Keeping that order when adding a column makes a missing member easy to spot.
''' </summary>
Private m_ItemCostIncludesTax As Boolean
#End Region

#Region "Properties for the fields"
''' <summary>
''' Every property below follows the same pattern as this one. The getter returns the stored field
''' and the setter records the change for saving. Both refuse access with
''' NoCurrentMonthEndBatchException while IsAffected is True. No property validates ranges, signs or
''' lengths, and none computes one value from another.
''' </summary>
Public Property MonthofStatistics() As DateTime
Get
	' Reads are refused under the same IsAffected condition as writes, so a caller cannot read a
	' field at a moment when setting it would fail.
	If Not IsAffected Then
		' DateTime is a value type, so the caller gets its own copy. Changing that copy leaves the
		' stored month untouched.
		Return m_MonthofStatistics
	Else
		' Every property throws this same exception type, so one handler for
		' NoCurrentMonthEndBatchException covers all of them.
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	' Checks run in a fixed order: the IsAffected guard first, then a pending expression for this
	' field. The field, DirtyFields and AssignmentParams are written only when both checks pass,
	' so a refused set changes nothing.
	If Not IsAffected Then
		' A field may carry either an expression or a plain value for saving, not both. This key
		' must be "@param_" plus the property name, spelled exactly as in the AssignmentParams
		' write below. Otherwise the check and the write would refer to different entries.
		If ExpressionParams.ContainsKey("@param_MonthofStatistics") Then
			' The exception carries the property name, not the "@param_" key.
			Throw (New ExpressionFoundException("MonthofStatistics"))
		Else
			' The field is written first, so the getter returns the new value at once, before
			' anything is saved.
			m_MonthofStatistics = Value
			' The entry is keyed by the field name, so setting the same property twice writes the
			' same key again instead of adding a second entry. The new value is not compared with
			' the old one, so assigning the current value still marks the field dirty.
			DirtyFields("MonthofStatistics") = "MonthofStatistics"
            ' A later set replaces the earlier value under the same key. Setting a property to 5
            ' and then to 7 leaves only 7 to be saved.
            AssignmentParams("@param_MonthofStatistics") = Value
		End If
	Else
		' This branch is reached when IsAffected is True, and the ExpressionParams check above is
		' then skipped entirely. With both conditions present, NoCurrentMonthEndBatchException is
		' the one the caller sees, not ExpressionFoundException.
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Any Integer is accepted, including 0 and negative values. Uniqueness is not checked here.
''' </summary>
Public Property BatchCode() As Integer
Get
	' The condition is evaluated on every call rather than cached, so the same object can move
	' between readable and refused as IsAffected changes.
	If Not IsAffected Then
		' The Integer is returned by value, so changing the returned number has no effect on the
		' stored code.
		Return m_BatchCode
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	' If the calling code compiles with Option Strict Off, a Double argument such as 4.5 is
	' converted to Integer before this setter runs. By rounding to even it becomes 4, so 4 is what
	' is stored and recorded.
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_BatchCode") Then
			Throw (New ExpressionFoundException("BatchCode"))
		Else
			m_BatchCode = Value
			DirtyFields("BatchCode") = "BatchCode"
            ' Field and parameter are assigned the same Value in the same branch, so after a
            ' successful set the stored BatchCode and the value waiting to be saved always agree.
            AssignmentParams("@param_BatchCode") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property ProductCode() As Integer
Get
	If Not IsAffected Then
		' A load and a set write the same field, so the getter cannot tell whether the returned
		' code came from the database or from a later assignment. DirtyFields is the only record
		' of that.
		Return m_ProductCode
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		' Once an expression for ProductCode is present, every later set of ProductCode fails
		' here. No code in this class removes entries from ExpressionParams, so the block lasts
		' until something outside this class clears the entry.
		If ExpressionParams.ContainsKey("@param_ProductCode") Then
			Throw (New ExpressionFoundException("ProductCode"))
		Else
			m_ProductCode = Value
			DirtyFields("ProductCode") = "ProductCode"
            AssignmentParams("@param_ProductCode") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Any Double is accepted, including negative values, NaN and infinities.
''' </summary>
Public Property Stock() As Double
Get
	If Not IsAffected Then
		' The getter returns the single stored figure. It is not reduced by TemporaryStock,
		' DCTemporaryStock or any other quantity field.
		Return m_Stock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	' A NaN assigned here passes both checks and is stored and recorded. NaN compares unequal to
	' everything, including itself, so a later test such as Stock = Stock on this object gives
	' False.
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Stock") Then
			Throw (New ExpressionFoundException("Stock"))
		Else
			m_Stock = Value
			DirtyFields("Stock") = "Stock"
            AssignmentParams("@param_Stock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FreeStock() As Double
Get
	If Not IsAffected Then
		Return m_FreeStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FreeStock") Then
			Throw (New ExpressionFoundException("FreeStock"))
		Else
			' Setting FreeStock to 5 leaves Stock unchanged, and the two are tracked and saved as
			' separate entries.
			m_FreeStock = Value
			DirtyFields("FreeStock") = "FreeStock"
            AssignmentParams("@param_FreeStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property DisStock() As Double
Get
	If Not IsAffected Then
		Return m_DisStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_DisStock") Then
			Throw (New ExpressionFoundException("DisStock"))
		Else
			m_DisStock = Value
			DirtyFields("DisStock") = "DisStock"
            AssignmentParams("@param_DisStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property TemporaryStock() As Double
Get
	If Not IsAffected Then
		Return m_TemporaryStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_TemporaryStock") Then
			Throw (New ExpressionFoundException("TemporaryStock"))
		Else
			' TemporaryStock and DCTemporaryStock are updated independently. Setting this one does
			' not move any quantity into DCTemporaryStock or Stock.
			m_TemporaryStock = Value
			DirtyFields("TemporaryStock") = "TemporaryStock"
            AssignmentParams("@param_TemporaryStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property DCTemporaryStock() As Double
Get
	If Not IsAffected Then
		Return m_DCTemporaryStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_DCTemporaryStock") Then
			Throw (New ExpressionFoundException("DCTemporaryStock"))
		Else
			m_DCTemporaryStock = Value
			DirtyFields("DCTemporaryStock") = "DCTemporaryStock"
            AssignmentParams("@param_DCTemporaryStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property GodownStock() As Double
Get
	If Not IsAffected Then
		Return m_GodownStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_GodownStock") Then
			Throw (New ExpressionFoundException("GodownStock"))
		Else
			' Setting GodownStock to 4 leaves Stock and VanStock where they were, so the caller
			' must update each location figure itself.
			m_GodownStock = Value
			DirtyFields("GodownStock") = "GodownStock"
            AssignmentParams("@param_GodownStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property VanStock() As Double
Get
	If Not IsAffected Then
		Return m_VanStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_VanStock") Then
			Throw (New ExpressionFoundException("VanStock"))
		Else
			m_VanStock = Value
			DirtyFields("VanStock") = "VanStock"
            AssignmentParams("@param_VanStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' No length check is made, and Nothing is stored and recorded for saving as given.
''' </summary>
Public Property BatchDescription() As String
Get
	' The stored reference is returned directly. String is immutable, so the caller cannot alter
	' the stored description through it.
	If Not IsAffected Then
		Return m_BatchDescription
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	' No trimming or case change is applied. "Box 10 " with a trailing space is stored and
	' recorded with that space.
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_BatchDescription") Then
			Throw (New ExpressionFoundException("BatchDescription"))
		Else
			m_BatchDescription = Value
			DirtyFields("BatchDescription") = "BatchDescription"
            AssignmentParams("@param_BatchDescription") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' No check against ManufacturingDate is made, so an expiry earlier than manufacture is accepted.
''' </summary>
Public Property ExpiryDate() As DateTime
Get
	If Not IsAffected Then
		Return m_ExpiryDate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
			Throw (New ExpressionFoundException("ExpiryDate"))
		Else
			' DateTime.MinValue itself can be assigned and is recorded for saving like any other
			' date. The setter does not treat it as "no date".
			m_ExpiryDate = Value
			DirtyFields("ExpiryDate") = "ExpiryDate"
            AssignmentParams("@param_ExpiryDate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property PurchaseTaxCode() As Integer
Get
	If Not IsAffected Then
		Return m_PurchaseTaxCode
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
			Throw (New ExpressionFoundException("PurchaseTaxCode"))
		Else
			' A tax code of 0 is stored and recorded as 0. The setter does not treat zero as unset
			' or skip it when saving.
			m_PurchaseTaxCode = Value
			DirtyFields("PurchaseTaxCode") = "PurchaseTaxCode"
            AssignmentParams("@param_PurchaseTaxCode") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property PurchasePrice() As Double
Get
	If Not IsAffected Then
		Return m_PurchasePrice
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
			Throw (New ExpressionFoundException("PurchasePrice"))
		Else
			' No rounding to currency units is applied, so 12.345 is stored and recorded with all
			' its digits.
			m_PurchasePrice = Value
			DirtyFields("PurchasePrice") = "PurchasePrice"
            AssignmentParams("@param_PurchasePrice") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property PurchaseUnit() As Double
Get
	If Not IsAffected Then
		Return m_PurchaseUnit
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_PurchaseUnit") Then
			Throw (New ExpressionFoundException("PurchaseUnit"))
		Else
			m_PurchaseUnit = Value
			DirtyFields("PurchaseUnit") = "PurchaseUnit"
            AssignmentParams("@param_PurchaseUnit") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property SalesTaxCode() As Integer
Get
	If Not IsAffected Then
		Return m_SalesTaxCode
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
			Throw (New ExpressionFoundException("SalesTaxCode"))
		Else
			' Setting SalesTaxCode does not recompute TaxAmount or any of the Tax stock value
			' fields. They keep their stored numbers until they are set themselves.
			m_SalesTaxCode = Value
			DirtyFields("SalesTaxCode") = "SalesTaxCode"
            AssignmentParams("@param_SalesTaxCode") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property SalePrice() As Double
Get
	If Not IsAffected Then
		Return m_SalePrice
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_SalePrice") Then
			Throw (New ExpressionFoundException("SalePrice"))
		Else
			' The Double is stored without rounding. A price computed as 0.1 + 0.2 is held and
			' recorded as 0.30000000000000004, not as 0.3.
			m_SalePrice = Value
			DirtyFields("SalePrice") = "SalePrice"
            AssignmentParams("@param_SalePrice") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property SaleUnit() As Double
Get
	If Not IsAffected Then
		Return m_SaleUnit
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_SaleUnit") Then
			Throw (New ExpressionFoundException("SaleUnit"))
		Else
			m_SaleUnit = Value
			DirtyFields("SaleUnit") = "SaleUnit"
            AssignmentParams("@param_SaleUnit") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property MRP() As Double
Get
	If Not IsAffected Then
		Return m_MRP
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_MRP") Then
			Throw (New ExpressionFoundException("MRP"))
		Else
			m_MRP = Value
			DirtyFields("MRP") = "MRP"
            AssignmentParams("@param_MRP") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property TaxAmount() As Double
Get
	If Not IsAffected Then
		Return m_TaxAmount
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_TaxAmount") Then
			Throw (New ExpressionFoundException("TaxAmount"))
		Else
			m_TaxAmount = Value
			DirtyFields("TaxAmount") = "TaxAmount"
            AssignmentParams("@param_TaxAmount") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property SurchargeBeforeTax() As Double
Get
	If Not IsAffected Then
		Return m_SurchargeBeforeTax
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_SurchargeBeforeTax") Then
			Throw (New ExpressionFoundException("SurchargeBeforeTax"))
		Else
			' SurchargeBeforeTax and SurchargeAfterTax are saved as given. This class applies
			' neither of them to TaxAmount or to any price.
			m_SurchargeBeforeTax = Value
			DirtyFields("SurchargeBeforeTax") = "SurchargeBeforeTax"
            AssignmentParams("@param_SurchargeBeforeTax") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property SurchargeAfterTax() As Double
Get
	If Not IsAffected Then
		Return m_SurchargeAfterTax
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_SurchargeAfterTax") Then
			Throw (New ExpressionFoundException("SurchargeAfterTax"))
		Else
			m_SurchargeAfterTax = Value
			DirtyFields("SurchargeAfterTax") = "SurchargeAfterTax"
            AssignmentParams("@param_SurchargeAfterTax") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property ItemCost() As Double
Get
	' ItemCost is returned exactly as stored. AdditionalCost and ItemCostIncludesTax do not change
	' what this getter returns.
	If Not IsAffected Then
		Return m_ItemCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ItemCost") Then
			Throw (New ExpressionFoundException("ItemCost"))
		Else
			' Only the ItemCost entries change in DirtyFields and AssignmentParams.
			' OriginalItemCost is neither updated nor marked dirty by this set.
			m_ItemCost = Value
			DirtyFields("ItemCost") = "ItemCost"
            AssignmentParams("@param_ItemCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' The margin fields are independent. Changing SalePrice, ItemCost or any one margin leaves the
''' others unchanged.
''' </summary>
Public Property Margin() As Double
Get
	If Not IsAffected Then
		Return m_Margin
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Margin") Then
			Throw (New ExpressionFoundException("Margin"))
		Else
			m_Margin = Value
			DirtyFields("Margin") = "Margin"
            AssignmentParams("@param_Margin") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property MarginOnCost() As Double
Get
	If Not IsAffected Then
		Return m_MarginOnCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_MarginOnCost") Then
			Throw (New ExpressionFoundException("MarginOnCost"))
		Else
			m_MarginOnCost = Value
			DirtyFields("MarginOnCost") = "MarginOnCost"
            AssignmentParams("@param_MarginOnCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property MarginOnSale() As Double
Get
	If Not IsAffected Then
		Return m_MarginOnSale
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_MarginOnSale") Then
			Throw (New ExpressionFoundException("MarginOnSale"))
		Else
			m_MarginOnSale = Value
			DirtyFields("MarginOnSale") = "MarginOnSale"
            AssignmentParams("@param_MarginOnSale") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property MarginWithoutFreeOnCost() As Double
Get
	If Not IsAffected Then
		Return m_MarginWithoutFreeOnCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnCost") Then
			Throw (New ExpressionFoundException("MarginWithoutFreeOnCost"))
		Else
			' This margin is not derived from FreeStock either. Changing FreeStock leaves both
			' WithoutFree margins at their stored values.
			m_MarginWithoutFreeOnCost = Value
			DirtyFields("MarginWithoutFreeOnCost") = "MarginWithoutFreeOnCost"
            AssignmentParams("@param_MarginWithoutFreeOnCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property MarginWithoutFreeOnSale() As Double
Get
	If Not IsAffected Then
		Return m_MarginWithoutFreeOnSale
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_MarginWithoutFreeOnSale") Then
			Throw (New ExpressionFoundException("MarginWithoutFreeOnSale"))
		Else
			m_MarginWithoutFreeOnSale = Value
			DirtyFields("MarginWithoutFreeOnSale") = "MarginWithoutFreeOnSale"
            AssignmentParams("@param_MarginWithoutFreeOnSale") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property PreviousMargin() As Double
Get
	If Not IsAffected Then
		Return m_PreviousMargin
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_PreviousMargin") Then
			Throw (New ExpressionFoundException("PreviousMargin"))
		Else
			m_PreviousMargin = Value
			DirtyFields("PreviousMargin") = "PreviousMargin"
            AssignmentParams("@param_PreviousMargin") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Held as text, so a code keeps any leading zeros or spaces exactly as given. "007" and "7" are
''' different values.
''' </summary>
Public Property SupplierCode() As String
Get
	If Not IsAffected Then
		Return m_SupplierCode
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_SupplierCode") Then
			Throw (New ExpressionFoundException("SupplierCode"))
		Else
			m_SupplierCode = Value
			DirtyFields("SupplierCode") = "SupplierCode"
            AssignmentParams("@param_SupplierCode") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property InvoiceNumber() As String
Get
	If Not IsAffected Then
		Return m_InvoiceNumber
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_InvoiceNumber") Then
			Throw (New ExpressionFoundException("InvoiceNumber"))
		Else
			' The text is stored exactly as supplied, so an invoice number such as "INV/0042"
			' keeps its slash and its leading zeros.
			m_InvoiceNumber = Value
			DirtyFields("InvoiceNumber") = "InvoiceNumber"
            AssignmentParams("@param_InvoiceNumber") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property InvoiceDate() As DateTime
Get
	If Not IsAffected Then
		Return m_InvoiceDate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
			Throw (New ExpressionFoundException("InvoiceDate"))
		Else
			' InvoiceDate is not compared with GrnDate, so a goods receipt dated before its
			' invoice is accepted and saved.
			m_InvoiceDate = Value
			DirtyFields("InvoiceDate") = "InvoiceDate"
            AssignmentParams("@param_InvoiceDate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property GrnNumber() As Integer
Get
	If Not IsAffected Then
		Return m_GrnNumber
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_GrnNumber") Then
			Throw (New ExpressionFoundException("GrnNumber"))
		Else
			' Any Integer up to 2,147,483,647 fits. A larger receipt number cannot pass through
			' this Integer property at all.
			m_GrnNumber = Value
			DirtyFields("GrnNumber") = "GrnNumber"
            AssignmentParams("@param_GrnNumber") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property GrnDate() As DateTime
Get
	If Not IsAffected Then
		Return m_GrnDate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_GrnDate") Then
			Throw (New ExpressionFoundException("GrnDate"))
		Else
			m_GrnDate = Value
			DirtyFields("GrnDate") = "GrnDate"
            AssignmentParams("@param_GrnDate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property Rate1() As Double
Get
	If Not IsAffected Then
		Return m_Rate1
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Rate1") Then
			Throw (New ExpressionFoundException("Rate1"))
		Else
			m_Rate1 = Value
			DirtyFields("Rate1") = "Rate1"
            AssignmentParams("@param_Rate1") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property Rate2() As Double
Get
	If Not IsAffected Then
		Return m_Rate2
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Rate2") Then
			Throw (New ExpressionFoundException("Rate2"))
		Else
			m_Rate2 = Value
			DirtyFields("Rate2") = "Rate2"
            AssignmentParams("@param_Rate2") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Setting this to False does not clear OfferDescription. The two fields are saved independently.
''' </summary>
Public Property ConsumerOffer() As Boolean
Get
	If Not IsAffected Then
		Return m_ConsumerOffer
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Boolean)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ConsumerOffer") Then
			Throw (New ExpressionFoundException("ConsumerOffer"))
		Else
			' Setting True does not require OfferDescription to hold text. An offer with no
			' description is stored and saved as given.
			m_ConsumerOffer = Value
			DirtyFields("ConsumerOffer") = "ConsumerOffer"
            AssignmentParams("@param_ConsumerOffer") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property OfferDescription() As String
Get
	If Not IsAffected Then
		Return m_OfferDescription
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_OfferDescription") Then
			Throw (New ExpressionFoundException("OfferDescription"))
		Else
			m_OfferDescription = Value
			DirtyFields("OfferDescription") = "OfferDescription"
            AssignmentParams("@param_OfferDescription") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property LastReceivedDate() As DateTime
Get
	If Not IsAffected Then
		Return m_LastReceivedDate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_LastReceivedDate") Then
			Throw (New ExpressionFoundException("LastReceivedDate"))
		Else
			' An earlier date than the one already held is accepted and replaces it. The setter
			' does not keep the later of the two.
			m_LastReceivedDate = Value
			DirtyFields("LastReceivedDate") = "LastReceivedDate"
            AssignmentParams("@param_LastReceivedDate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property LastSaleDate() As DateTime
Get
	If Not IsAffected Then
		Return m_LastSaleDate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_LastSaleDate") Then
			Throw (New ExpressionFoundException("LastSaleDate"))
		Else
			m_LastSaleDate = Value
			DirtyFields("LastSaleDate") = "LastSaleDate"
            AssignmentParams("@param_LastSaleDate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FirstRecivedDate() As DateTime
Get
	If Not IsAffected Then
		Return m_FirstRecivedDate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FirstRecivedDate") Then
			Throw (New ExpressionFoundException("FirstRecivedDate"))
		Else
			m_FirstRecivedDate = Value
			DirtyFields("FirstRecivedDate") = "FirstRecivedDate"
            AssignmentParams("@param_FirstRecivedDate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FirstSoldDate() As DateTime
Get
	If Not IsAffected Then
		Return m_FirstSoldDate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FirstSoldDate") Then
			Throw (New ExpressionFoundException("FirstSoldDate"))
		Else
			' A new FirstSoldDate overwrites the old one even when it is later, because no
			' earliest-date rule is applied.
			m_FirstSoldDate = Value
			DirtyFields("FirstSoldDate") = "FirstSoldDate"
            AssignmentParams("@param_FirstSoldDate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property ExciseDuty() As Double
Get
	If Not IsAffected Then
		Return m_ExciseDuty
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
			Throw (New ExpressionFoundException("ExciseDuty"))
		Else
			m_ExciseDuty = Value
			DirtyFields("ExciseDuty") = "ExciseDuty"
            AssignmentParams("@param_ExciseDuty") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property RetailPrice() As Double
Get
	If Not IsAffected Then
		Return m_RetailPrice
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_RetailPrice") Then
			Throw (New ExpressionFoundException("RetailPrice"))
		Else
			m_RetailPrice = Value
			DirtyFields("RetailPrice") = "RetailPrice"
            AssignmentParams("@param_RetailPrice") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property RetailMargin() As Double
Get
	If Not IsAffected Then
		Return m_RetailMargin
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_RetailMargin") Then
			Throw (New ExpressionFoundException("RetailMargin"))
		Else
			' RetailMargin is not derived from RetailPrice and ItemCost. Each keeps its own stored
			' value until set or loaded.
			m_RetailMargin = Value
			DirtyFields("RetailMargin") = "RetailMargin"
            AssignmentParams("@param_RetailMargin") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property ManufacturingDate() As DateTime
Get
	If Not IsAffected Then
		Return m_ManufacturingDate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As DateTime)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
			Throw (New ExpressionFoundException("ManufacturingDate"))
		Else
			m_ManufacturingDate = Value
			DirtyFields("ManufacturingDate") = "ManufacturingDate"
            AssignmentParams("@param_ManufacturingDate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property LocationId() As Integer
Get
	If Not IsAffected Then
		Return m_LocationId
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_LocationId") Then
			Throw (New ExpressionFoundException("LocationId"))
		Else
			' A LocationId of 0 or a negative number is stored as given. It is not looked up or
			' range-checked.
			m_LocationId = Value
			DirtyFields("LocationId") = "LocationId"
            AssignmentParams("@param_LocationId") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property SubLocation() As String
Get
	If Not IsAffected Then
		Return m_SubLocation
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_SubLocation") Then
			Throw (New ExpressionFoundException("SubLocation"))
		Else
			m_SubLocation = Value
			DirtyFields("SubLocation") = "SubLocation"
            AssignmentParams("@param_SubLocation") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' IsLocked is an ordinary stored column. No getter or setter consults it, so a True value does not
''' stop other properties from being read or changed through this object.
''' </summary>
Public Property IsLocked() As Boolean
Get
	If Not IsAffected Then
		Return m_IsLocked
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Boolean)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_IsLocked") Then
			Throw (New ExpressionFoundException("IsLocked"))
		Else
			' True can be set and cleared freely here. The property does not refuse a change to
			' itself when it is already True.
			m_IsLocked = Value
			DirtyFields("IsLocked") = "IsLocked"
            AssignmentParams("@param_IsLocked") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' No zero check is made, so a ConvFactor of 0 is stored like any other value. When loaded, a
''' fractional column value is rounded to an Integer.
''' </summary>
Public Property ConvFactor() As Integer
Get
	If Not IsAffected Then
		Return m_ConvFactor
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ConvFactor") Then
			Throw (New ExpressionFoundException("ConvFactor"))
		Else
			' A negative factor such as -2 is accepted, just as 0 is. The only checks are the
			' IsAffected guard and the expression key.
			m_ConvFactor = Value
			DirtyFields("ConvFactor") = "ConvFactor"
            AssignmentParams("@param_ConvFactor") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FSF() As Double
Get
	If Not IsAffected Then
		Return m_FSF
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FSF") Then
			Throw (New ExpressionFoundException("FSF"))
		Else
			m_FSF = Value
			DirtyFields("FSF") = "FSF"
            AssignmentParams("@param_FSF") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property CSTStkValue() As Double
Get
	If Not IsAffected Then
		Return m_CSTStkValue
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_CSTStkValue") Then
			Throw (New ExpressionFoundException("CSTStkValue"))
		Else
			m_CSTStkValue = Value
			DirtyFields("CSTStkValue") = "CSTStkValue"
            AssignmentParams("@param_CSTStkValue") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Stock values are stored, not derived. Changing Stock, a price or a tax code leaves
''' GrsStkValueatCost and the related Tax and Net values as they were until each is set directly.
''' </summary>
Public Property GrsStkValueatCost() As Double
Get
	If Not IsAffected Then
		Return m_GrsStkValueatCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_GrsStkValueatCost") Then
			Throw (New ExpressionFoundException("GrsStkValueatCost"))
		Else
			m_GrsStkValueatCost = Value
			DirtyFields("GrsStkValueatCost") = "GrsStkValueatCost"
            AssignmentParams("@param_GrsStkValueatCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property GrsStkValueatSale() As Double
Get
	If Not IsAffected Then
		Return m_GrsStkValueatSale
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_GrsStkValueatSale") Then
			Throw (New ExpressionFoundException("GrsStkValueatSale"))
		Else
			m_GrsStkValueatSale = Value
			DirtyFields("GrsStkValueatSale") = "GrsStkValueatSale"
            AssignmentParams("@param_GrsStkValueatSale") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property GrsStkValueatPurchase() As Double
Get
	If Not IsAffected Then
		Return m_GrsStkValueatPurchase
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_GrsStkValueatPurchase") Then
			Throw (New ExpressionFoundException("GrsStkValueatPurchase"))
		Else
			m_GrsStkValueatPurchase = Value
			DirtyFields("GrsStkValueatPurchase") = "GrsStkValueatPurchase"
            AssignmentParams("@param_GrsStkValueatPurchase") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property TaxStkValueatCost() As Double
Get
	If Not IsAffected Then
		Return m_TaxStkValueatCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_TaxStkValueatCost") Then
			Throw (New ExpressionFoundException("TaxStkValueatCost"))
		Else
			m_TaxStkValueatCost = Value
			DirtyFields("TaxStkValueatCost") = "TaxStkValueatCost"
            AssignmentParams("@param_TaxStkValueatCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property TaxStkValueatSale() As Double
Get
	If Not IsAffected Then
		Return m_TaxStkValueatSale
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_TaxStkValueatSale") Then
			Throw (New ExpressionFoundException("TaxStkValueatSale"))
		Else
			m_TaxStkValueatSale = Value
			DirtyFields("TaxStkValueatSale") = "TaxStkValueatSale"
            AssignmentParams("@param_TaxStkValueatSale") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property TaxStkValueatPurchase() As Double
Get
	If Not IsAffected Then
		Return m_TaxStkValueatPurchase
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_TaxStkValueatPurchase") Then
			Throw (New ExpressionFoundException("TaxStkValueatPurchase"))
		Else
			m_TaxStkValueatPurchase = Value
			DirtyFields("TaxStkValueatPurchase") = "TaxStkValueatPurchase"
            AssignmentParams("@param_TaxStkValueatPurchase") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property NetStkValueatCost() As Double
Get
	If Not IsAffected Then
		Return m_NetStkValueatCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_NetStkValueatCost") Then
			Throw (New ExpressionFoundException("NetStkValueatCost"))
		Else
			m_NetStkValueatCost = Value
			DirtyFields("NetStkValueatCost") = "NetStkValueatCost"
            AssignmentParams("@param_NetStkValueatCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property NetStkValueatSale() As Double
Get
	If Not IsAffected Then
		Return m_NetStkValueatSale
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_NetStkValueatSale") Then
			Throw (New ExpressionFoundException("NetStkValueatSale"))
		Else
			m_NetStkValueatSale = Value
			DirtyFields("NetStkValueatSale") = "NetStkValueatSale"
            AssignmentParams("@param_NetStkValueatSale") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property NetStkValueatPurchase() As Double
Get
	If Not IsAffected Then
		Return m_NetStkValueatPurchase
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_NetStkValueatPurchase") Then
			Throw (New ExpressionFoundException("NetStkValueatPurchase"))
		Else
			m_NetStkValueatPurchase = Value
			DirtyFields("NetStkValueatPurchase") = "NetStkValueatPurchase"
            AssignmentParams("@param_NetStkValueatPurchase") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property RackCode() As Integer
Get
	If Not IsAffected Then
		Return m_RackCode
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_RackCode") Then
			Throw (New ExpressionFoundException("RackCode"))
		Else
			m_RackCode = Value
			DirtyFields("RackCode") = "RackCode"
            AssignmentParams("@param_RackCode") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property TempFreeStock() As Double
Get
	If Not IsAffected Then
		Return m_TempFreeStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_TempFreeStock") Then
			Throw (New ExpressionFoundException("TempFreeStock"))
		Else
			m_TempFreeStock = Value
			DirtyFields("TempFreeStock") = "TempFreeStock"
            AssignmentParams("@param_TempFreeStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property TempDisStock() As Double
Get
	If Not IsAffected Then
		Return m_TempDisStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_TempDisStock") Then
			Throw (New ExpressionFoundException("TempDisStock"))
		Else
			m_TempDisStock = Value
			DirtyFields("TempDisStock") = "TempDisStock"
            AssignmentParams("@param_TempDisStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' BatchId and BatchCode are separate Integer fields, and nothing in this class keeps them in step.
''' </summary>
Public Property BatchId() As Integer
Get
	If Not IsAffected Then
		Return m_BatchId
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_BatchId") Then
			Throw (New ExpressionFoundException("BatchId"))
		Else
			' Only BatchId is marked dirty here. BatchCode and AlphaBatchID keep their values and
			' are not recorded for saving unless they are set themselves.
			m_BatchId = Value
			DirtyFields("BatchId") = "BatchId"
            AssignmentParams("@param_BatchId") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property StockistPrice() As Double
Get
	If Not IsAffected Then
		Return m_StockistPrice
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_StockistPrice") Then
			Throw (New ExpressionFoundException("StockistPrice"))
		Else
			m_StockistPrice = Value
			DirtyFields("StockistPrice") = "StockistPrice"
            AssignmentParams("@param_StockistPrice") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Like IsLocked, this is only stored. Any Integer is accepted, and nothing in this class acts on
''' it.
''' </summary>
Public Property BatchLockType() As Integer
Get
	If Not IsAffected Then
		Return m_BatchLockType
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_BatchLockType") Then
			Throw (New ExpressionFoundException("BatchLockType"))
		Else
			m_BatchLockType = Value
			DirtyFields("BatchLockType") = "BatchLockType"
            AssignmentParams("@param_BatchLockType") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property Attribute1() As String
Get
	If Not IsAffected Then
		Return m_Attribute1
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Attribute1") Then
			Throw (New ExpressionFoundException("Attribute1"))
		Else
			' Any text, including Nothing, is accepted for each Attribute property. None is parsed
			' or checked against the other four.
			m_Attribute1 = Value
			DirtyFields("Attribute1") = "Attribute1"
            AssignmentParams("@param_Attribute1") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property Attribute2() As String
Get
	If Not IsAffected Then
		Return m_Attribute2
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Attribute2") Then
			Throw (New ExpressionFoundException("Attribute2"))
		Else
			m_Attribute2 = Value
			DirtyFields("Attribute2") = "Attribute2"
            AssignmentParams("@param_Attribute2") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property Attribute3() As String
Get
	If Not IsAffected Then
		Return m_Attribute3
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Attribute3") Then
			Throw (New ExpressionFoundException("Attribute3"))
		Else
			m_Attribute3 = Value
			DirtyFields("Attribute3") = "Attribute3"
            AssignmentParams("@param_Attribute3") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property Attribute4() As String
Get
	If Not IsAffected Then
		Return m_Attribute4
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Attribute4") Then
			Throw (New ExpressionFoundException("Attribute4"))
		Else
			m_Attribute4 = Value
			DirtyFields("Attribute4") = "Attribute4"
            AssignmentParams("@param_Attribute4") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property Attribute5() As String
Get
	If Not IsAffected Then
		Return m_Attribute5
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_Attribute5") Then
			Throw (New ExpressionFoundException("Attribute5"))
		Else
			m_Attribute5 = Value
			DirtyFields("Attribute5") = "Attribute5"
            AssignmentParams("@param_Attribute5") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property AlphaBatchID() As String
Get
	If Not IsAffected Then
		Return m_AlphaBatchID
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As String)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_AlphaBatchID") Then
			Throw (New ExpressionFoundException("AlphaBatchID"))
		Else
			m_AlphaBatchID = Value
			DirtyFields("AlphaBatchID") = "AlphaBatchID"
            AssignmentParams("@param_AlphaBatchID") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Not recalculated from FreeStock or ItemCost. The free-stock value and tax fields change only
''' when set directly.
''' </summary>
Public Property FreeStockValueatCost() As Double
Get
	If Not IsAffected Then
		Return m_FreeStockValueatCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FreeStockValueatCost") Then
			Throw (New ExpressionFoundException("FreeStockValueatCost"))
		Else
			m_FreeStockValueatCost = Value
			DirtyFields("FreeStockValueatCost") = "FreeStockValueatCost"
            AssignmentParams("@param_FreeStockValueatCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FreeStockTaxatCost() As Double
Get
	If Not IsAffected Then
		Return m_FreeStockTaxatCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FreeStockTaxatCost") Then
			Throw (New ExpressionFoundException("FreeStockTaxatCost"))
		Else
			m_FreeStockTaxatCost = Value
			DirtyFields("FreeStockTaxatCost") = "FreeStockTaxatCost"
            AssignmentParams("@param_FreeStockTaxatCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FreeStockValueatPurchaseprice() As Double
Get
	If Not IsAffected Then
		Return m_FreeStockValueatPurchaseprice
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FreeStockValueatPurchaseprice") Then
			Throw (New ExpressionFoundException("FreeStockValueatPurchaseprice"))
		Else
			m_FreeStockValueatPurchaseprice = Value
			DirtyFields("FreeStockValueatPurchaseprice") = "FreeStockValueatPurchaseprice"
            AssignmentParams("@param_FreeStockValueatPurchaseprice") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FreeStockValueatSaleprice() As Double
Get
	If Not IsAffected Then
		Return m_FreeStockValueatSaleprice
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FreeStockValueatSaleprice") Then
			Throw (New ExpressionFoundException("FreeStockValueatSaleprice"))
		Else
			m_FreeStockValueatSaleprice = Value
			DirtyFields("FreeStockValueatSaleprice") = "FreeStockValueatSaleprice"
            AssignmentParams("@param_FreeStockValueatSaleprice") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FreeStockTaxatPurchaseprice() As Double
Get
	If Not IsAffected Then
		Return m_FreeStockTaxatPurchaseprice
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FreeStockTaxatPurchaseprice") Then
			Throw (New ExpressionFoundException("FreeStockTaxatPurchaseprice"))
		Else
			m_FreeStockTaxatPurchaseprice = Value
			DirtyFields("FreeStockTaxatPurchaseprice") = "FreeStockTaxatPurchaseprice"
            AssignmentParams("@param_FreeStockTaxatPurchaseprice") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property FreeStockTaxatSalePrice() As Double
Get
	If Not IsAffected Then
		Return m_FreeStockTaxatSalePrice
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_FreeStockTaxatSalePrice") Then
			Throw (New ExpressionFoundException("FreeStockTaxatSalePrice"))
		Else
			m_FreeStockTaxatSalePrice = Value
			DirtyFields("FreeStockTaxatSalePrice") = "FreeStockTaxatSalePrice"
            AssignmentParams("@param_FreeStockTaxatSalePrice") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Reserved quantities are not subtracted from Stock, FreeStock or DisStock here. Each field
''' changes only when it is set itself.
''' </summary>
Public Property ReservedStock() As Double
Get
	If Not IsAffected Then
		Return m_ReservedStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ReservedStock") Then
			Throw (New ExpressionFoundException("ReservedStock"))
		Else
			' A reservation larger than the stock on hand, such as 15 against a Stock of 10, is
			' accepted, because the setter does not compare the two.
			m_ReservedStock = Value
			DirtyFields("ReservedStock") = "ReservedStock"
            AssignmentParams("@param_ReservedStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property ReservedFreeStock() As Double
Get
	If Not IsAffected Then
		Return m_ReservedFreeStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ReservedFreeStock") Then
			Throw (New ExpressionFoundException("ReservedFreeStock"))
		Else
			m_ReservedFreeStock = Value
			DirtyFields("ReservedFreeStock") = "ReservedFreeStock"
            AssignmentParams("@param_ReservedFreeStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property ReservedDisStock() As Double
Get
	If Not IsAffected Then
		Return m_ReservedDisStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ReservedDisStock") Then
			Throw (New ExpressionFoundException("ReservedDisStock"))
		Else
			m_ReservedDisStock = Value
			DirtyFields("ReservedDisStock") = "ReservedDisStock"
            AssignmentParams("@param_ReservedDisStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Declared Integer rather than Boolean, so any Integer is accepted, not only 0 and 1.
''' </summary>
Public Property StockExist() As Integer
Get
	If Not IsAffected Then
		' The stored Integer is returned unchanged. Callers that treat it as yes or no must decide
		' for themselves how values other than 0 and 1 count.
		Return m_StockExist
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_StockExist") Then
			Throw (New ExpressionFoundException("StockExist"))
		Else
			m_StockExist = Value
			DirtyFields("StockExist") = "StockExist"
            AssignmentParams("@param_StockExist") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property StockCorrection() As Integer
Get
	If Not IsAffected Then
		Return m_StockCorrection
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_StockCorrection") Then
			Throw (New ExpressionFoundException("StockCorrection"))
		Else
			m_StockCorrection = Value
			DirtyFields("StockCorrection") = "StockCorrection"
            AssignmentParams("@param_StockCorrection") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property CountedStock() As Double
Get
	If Not IsAffected Then
		Return m_CountedStock
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_CountedStock") Then
			Throw (New ExpressionFoundException("CountedStock"))
		Else
			' Setting CountedStock to 48 while Stock is 50 stores 48 and marks only CountedStock
			' dirty. This setter does not record the gap of 2 anywhere.
			m_CountedStock = Value
			DirtyFields("CountedStock") = "CountedStock"
            AssignmentParams("@param_CountedStock") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Stored exactly as given. Setting Stock or CountedStock does not update it, and setting it does
''' not change either of them.
''' </summary>
Public Property StockDiscrepancy() As Double
Get
	If Not IsAffected Then
		Return m_StockDiscrepancy
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_StockDiscrepancy") Then
			Throw (New ExpressionFoundException("StockDiscrepancy"))
		Else
			m_StockDiscrepancy = Value
			DirtyFields("StockDiscrepancy") = "StockDiscrepancy"
            AssignmentParams("@param_StockDiscrepancy") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property LooseQtyasNewBatch() As Boolean
Get
	If Not IsAffected Then
		Return m_LooseQtyasNewBatch
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Boolean)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_LooseQtyasNewBatch") Then
			Throw (New ExpressionFoundException("LooseQtyasNewBatch"))
		Else
			m_LooseQtyasNewBatch = Value
			DirtyFields("LooseQtyasNewBatch") = "LooseQtyasNewBatch"
            AssignmentParams("@param_LooseQtyasNewBatch") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property

Public Property WebBatchCode() As Integer
Get
	If Not IsAffected Then
		Return m_WebBatchCode
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_WebBatchCode") Then
			Throw (New ExpressionFoundException("WebBatchCode"))
		Else
			m_WebBatchCode = Value
			DirtyFields("WebBatchCode") = "WebBatchCode"
            AssignmentParams("@param_WebBatchCode") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property OriginalRate() As Double
Get
	If Not IsAffected Then
		Return m_OriginalRate
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_OriginalRate") Then
			Throw (New ExpressionFoundException("OriginalRate"))
		Else
			m_OriginalRate = Value
			DirtyFields("OriginalRate") = "OriginalRate"
            AssignmentParams("@param_OriginalRate") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property PriceRevisionCode() As Integer
Get
	If Not IsAffected Then
		Return m_PriceRevisionCode
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Integer)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_PriceRevisionCode") Then
			Throw (New ExpressionFoundException("PriceRevisionCode"))
		Else
			m_PriceRevisionCode = Value
			DirtyFields("PriceRevisionCode") = "PriceRevisionCode"
            AssignmentParams("@param_PriceRevisionCode") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
Public Property AdditionalCost() As Double
Get
	If Not IsAffected Then
		Return m_AdditionalCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_AdditionalCost") Then
			Throw (New ExpressionFoundException("AdditionalCost"))
		Else
			' An AdditionalCost of 5 on an ItemCost of 100 leaves ItemCost at 100. The two amounts
			' are recorded and saved as separate entries.
			m_AdditionalCost = Value
			DirtyFields("AdditionalCost") = "AdditionalCost"
            AssignmentParams("@param_AdditionalCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Setting ItemCost does not copy its old value here. OriginalItemCost changes only when it is set
''' directly.
''' </summary>
Public Property OriginalItemCost() As Double
Get
	If Not IsAffected Then
		Return m_OriginalItemCost
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Double)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_OriginalItemCost") Then
			Throw (New ExpressionFoundException("OriginalItemCost"))
		Else
			m_OriginalItemCost = Value
			DirtyFields("OriginalItemCost") = "OriginalItemCost"
            AssignmentParams("@param_OriginalItemCost") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
''' <summary>
''' Only a flag. Changing it does not adjust ItemCost or OriginalItemCost.
''' </summary>
Public Property ItemCostIncludesTax() As Boolean
Get
	If Not IsAffected Then
		Return m_ItemCostIncludesTax
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Get
Set (ByVal Value As Boolean)
	If Not IsAffected Then
		If ExpressionParams.ContainsKey("@param_ItemCostIncludesTax") Then
			Throw (New ExpressionFoundException("ItemCostIncludesTax"))
		Else
			m_ItemCostIncludesTax = Value
			DirtyFields("ItemCostIncludesTax") = "ItemCostIncludesTax"
            AssignmentParams("@param_ItemCostIncludesTax") = Value
		End If
	Else
		Throw (New NoCurrentMonthEndBatchException)
	End If
End Set
End Property
#End Region
	''' <summary>
	''' Unlike the overload below, this one passes no condition to the base. Transaction may be left
	''' out and then goes to the base as Nothing.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' VB requires the base constructor call to be the first statement of a constructor, which
		' is why Table can only be set after it.
		MyBase.New(Connection, Transaction)
		' Table is assigned only after MyBase.New returns, so code running inside the base
		' constructor does not see this table name.
		Table = "MonthEndBatches"
	End Sub
	''' <summary>
	''' Condition and IsLockRequired pass to the base unchanged, and IsLockRequired is False unless
	''' the caller asks for it. Within this class, fields are filled only by
	''' SetFieldValuesToFieldMembers or by the property setters.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition is passed through as text without being inspected here. Whatever rows it
		' selects, and whatever locking IsLockRequired causes, come from the base constructor.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Both constructors assign the same literal table name, so renaming the table means
		' changing both assignments.
		Table = "MonthEndBatches"
	End Sub
    ''' <summary>
    ''' Copies the current row of Reader into the fields. A successful Read must already have
    ''' positioned the reader on a row, because this method never calls Read or Close. A derived
    ''' class that overrides it without calling the base method leaves every field declared here at
    ''' its previous value.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

		' Fields are filled one after another, so a failure partway leaves a mix. Columns handled
		' before the failing one hold new values and the rest keep their old ones. For example, if
		' the ProductCode column were missing, MonthofStatistics and BatchCode would already be
		' updated when the exception leaves this method.
		Try

		' A NULL column leaves the field as it was rather than resetting it. On a new object that
		' means the type default (0, False, Nothing or DateTime.MinValue). When an object that
		' already holds data is loaded again, a NULL column keeps the earlier value, which may
		' come from a different row. GetOrdinal throws if the column is missing from the result
		' set, so every column named in this method must be selected.
		If Not Reader.IsDBNull(Reader.GetOrdinal("MonthofStatistics")) Then
			' The value goes straight into the field, not through the property, so loading skips
			' the IsAffected guard and the expression check and writes nothing to DirtyFields or
			' AssignmentParams. A freshly loaded record therefore has no dirty fields; only later
			' property sets are tracked for saving.
			m_MonthofStatistics = Reader.GetValue(Reader.GetOrdinal("MonthofStatistics"))
		End If
		' GetOrdinal is called twice for each column, once for the NULL test and once for the
		' read. Because the lookup is by name, the SELECT may list the columns in any order.
		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
			' GetValue returns Object, and the assignment converts it at run time to the field
			' type. For Integer fields a fractional value is rounded to the nearest even integer,
			' so 2.5 loads as 2 and 3.5 as 4. A value outside the Int32 range throws
			' OverflowException.
			m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
		End If
		' A ProductCode column returned as text, such as "42", also converts to the Integer 42.
		' Text that is not a number throws InvalidCastException.
		If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
			m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Stock")) Then
			' Double fields accept any numeric column. A decimal column is converted to Double and
			' may lose digits beyond about fifteen significant figures. A value that cannot
			' convert, such as non-numeric text, throws InvalidCastException.
			m_Stock = Reader.GetValue(Reader.GetOrdinal("Stock"))
		End If
		' The IsDBNull test keeps DBNull.Value away from the conversion. Assigning DBNull to a
		' Double field would throw InvalidCastException instead of loading 0.
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStock")) Then
			m_FreeStock = Reader.GetValue(Reader.GetOrdinal("FreeStock"))
		End If
		' Only the columns named in this method are read. Any other columns in the result set are
		' never touched, so extra columns in the SELECT do not affect the load.
		If Not Reader.IsDBNull(Reader.GetOrdinal("DisStock")) Then
			m_DisStock = Reader.GetValue(Reader.GetOrdinal("DisStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TemporaryStock")) Then
			m_TemporaryStock = Reader.GetValue(Reader.GetOrdinal("TemporaryStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("DCTemporaryStock")) Then
			m_DCTemporaryStock = Reader.GetValue(Reader.GetOrdinal("DCTemporaryStock"))
		End If
		' Location quantities load column by column. A NULL GodownStock leaves only that field at
		' its earlier value, while Stock and VanStock still take their own column values.
		If Not Reader.IsDBNull(Reader.GetOrdinal("GodownStock")) Then
			m_GodownStock = Reader.GetValue(Reader.GetOrdinal("GodownStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("VanStock")) Then
			m_VanStock = Reader.GetValue(Reader.GetOrdinal("VanStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
			' String fields take the text form of a non-text column, so a number 42 would load as
			' "42".
			m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
			' DateTime fields need a date value, or text that parses as one. On a fresh object a
			' NULL column leaves DateTime.MinValue, which cannot be told apart from a stored
			' minimum date.
			m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
		End If
		' Tax code columns follow the same Integer conversion as BatchCode, so a code stored as
		' 12.5 would load as 12.
		If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
			m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
		End If
		' A price column held as text is converted using the thread's current culture, so the same
		' text can give different numbers under cultures with different decimal separators.
		If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
			m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
			m_PurchaseUnit = Reader.GetValue(Reader.GetOrdinal("PurchaseUnit"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
			m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
			m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
			m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
			m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
			m_TaxAmount = Reader.GetValue(Reader.GetOrdinal("TaxAmount"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeBeforeTax")) Then
			m_SurchargeBeforeTax = Reader.GetValue(Reader.GetOrdinal("SurchargeBeforeTax"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SurchargeAfterTax")) Then
			m_SurchargeAfterTax = Reader.GetValue(Reader.GetOrdinal("SurchargeAfterTax"))
		End If
		' ItemCost is read on its own here. AdditionalCost and OriginalItemCost are read later in
		' this method and are not combined with it.
		If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
			m_ItemCost = Reader.GetValue(Reader.GetOrdinal("ItemCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Margin")) Then
			m_Margin = Reader.GetValue(Reader.GetOrdinal("Margin"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnCost")) Then
			m_MarginOnCost = Reader.GetValue(Reader.GetOrdinal("MarginOnCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MarginOnSale")) Then
			m_MarginOnSale = Reader.GetValue(Reader.GetOrdinal("MarginOnSale"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnCost")) Then
			m_MarginWithoutFreeOnCost = Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("MarginWithoutFreeOnSale")) Then
			m_MarginWithoutFreeOnSale = Reader.GetValue(Reader.GetOrdinal("MarginWithoutFreeOnSale"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PreviousMargin")) Then
			m_PreviousMargin = Reader.GetValue(Reader.GetOrdinal("PreviousMargin"))
		End If
		' A numeric SupplierCode column loads as its digits with no padding, so the number 7
		' becomes "7", not "007".
		If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
			m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNumber")) Then
			m_InvoiceNumber = Reader.GetValue(Reader.GetOrdinal("InvoiceNumber"))
		End If
		' Date text is parsed under the thread's current culture, so the order of day and month in
		' the text decides the result. The same text can load as two different dates under two
		' cultures.
		If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
			m_InvoiceDate = Reader.GetValue(Reader.GetOrdinal("InvoiceDate"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrnNumber")) Then
			m_GrnNumber = Reader.GetValue(Reader.GetOrdinal("GrnNumber"))
		End If
		' GrnDate is read from its own column. A NULL here leaves only GrnDate at its earlier
		' value, while InvoiceDate keeps whatever its own column supplied.
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrnDate")) Then
			m_GrnDate = Reader.GetValue(Reader.GetOrdinal("GrnDate"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Rate1")) Then
			m_Rate1 = Reader.GetValue(Reader.GetOrdinal("Rate1"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Rate2")) Then
			m_Rate2 = Reader.GetValue(Reader.GetOrdinal("Rate2"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ConsumerOffer")) Then
			' Boolean fields convert a numeric column by testing it against zero. 0 loads as
			' False, and any other number, such as 2, loads as True.
			m_ConsumerOffer = Reader.GetValue(Reader.GetOrdinal("ConsumerOffer"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("OfferDescription")) Then
			m_OfferDescription = Reader.GetValue(Reader.GetOrdinal("OfferDescription"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LastReceivedDate")) Then
			m_LastReceivedDate = Reader.GetValue(Reader.GetOrdinal("LastReceivedDate"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LastSaleDate")) Then
			m_LastSaleDate = Reader.GetValue(Reader.GetOrdinal("LastSaleDate"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FirstRecivedDate")) Then
			m_FirstRecivedDate = Reader.GetValue(Reader.GetOrdinal("FirstRecivedDate"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FirstSoldDate")) Then
			m_FirstSoldDate = Reader.GetValue(Reader.GetOrdinal("FirstSoldDate"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
			m_ExciseDuty = Reader.GetValue(Reader.GetOrdinal("ExciseDuty"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("RetailPrice")) Then
			m_RetailPrice = Reader.GetValue(Reader.GetOrdinal("RetailPrice"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("RetailMargin")) Then
			m_RetailMargin = Reader.GetValue(Reader.GetOrdinal("RetailMargin"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
			m_ManufacturingDate = Reader.GetValue(Reader.GetOrdinal("ManufacturingDate"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("LocationId")) Then
			m_LocationId = Reader.GetValue(Reader.GetOrdinal("LocationId"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("SubLocation")) Then
			m_SubLocation = Reader.GetValue(Reader.GetOrdinal("SubLocation"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("IsLocked")) Then
			' Loaded like any other Boolean. The loaded value does not change how the guards in
			' this class behave.
			m_IsLocked = Reader.GetValue(Reader.GetOrdinal("IsLocked"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ConvFactor")) Then
			m_ConvFactor = Reader.GetValue(Reader.GetOrdinal("ConvFactor"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
			m_FSF = Reader.GetValue(Reader.GetOrdinal("FSF"))
		End If
		' The stock value columns load exactly as stored. Like the setters, this method does not
		' check that gross, tax and net values agree.
		If Not Reader.IsDBNull(Reader.GetOrdinal("CSTStkValue")) Then
			m_CSTStkValue = Reader.GetValue(Reader.GetOrdinal("CSTStkValue"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatCost")) Then
			m_GrsStkValueatCost = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatSale")) Then
			m_GrsStkValueatSale = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatSale"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("GrsStkValueatPurchase")) Then
			m_GrsStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("GrsStkValueatPurchase"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatCost")) Then
			m_TaxStkValueatCost = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatSale")) Then
			m_TaxStkValueatSale = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatSale"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TaxStkValueatPurchase")) Then
			m_TaxStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("TaxStkValueatPurchase"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatCost")) Then
			m_NetStkValueatCost = Reader.GetValue(Reader.GetOrdinal("NetStkValueatCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatSale")) Then
			m_NetStkValueatSale = Reader.GetValue(Reader.GetOrdinal("NetStkValueatSale"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("NetStkValueatPurchase")) Then
			m_NetStkValueatPurchase = Reader.GetValue(Reader.GetOrdinal("NetStkValueatPurchase"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
			m_RackCode = Reader.GetValue(Reader.GetOrdinal("RackCode"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TempFreeStock")) Then
			m_TempFreeStock = Reader.GetValue(Reader.GetOrdinal("TempFreeStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("TempDisStock")) Then
			m_TempDisStock = Reader.GetValue(Reader.GetOrdinal("TempDisStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchId")) Then
			m_BatchId = Reader.GetValue(Reader.GetOrdinal("BatchId"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("StockistPrice")) Then
			m_StockistPrice = Reader.GetValue(Reader.GetOrdinal("StockistPrice"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("BatchLockType")) Then
			m_BatchLockType = Reader.GetValue(Reader.GetOrdinal("BatchLockType"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute1")) Then
			m_Attribute1 = Reader.GetValue(Reader.GetOrdinal("Attribute1"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute2")) Then
			m_Attribute2 = Reader.GetValue(Reader.GetOrdinal("Attribute2"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute3")) Then
			m_Attribute3 = Reader.GetValue(Reader.GetOrdinal("Attribute3"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute4")) Then
			m_Attribute4 = Reader.GetValue(Reader.GetOrdinal("Attribute4"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("Attribute5")) Then
			m_Attribute5 = Reader.GetValue(Reader.GetOrdinal("Attribute5"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("AlphaBatchID")) Then
			m_AlphaBatchID = Reader.GetValue(Reader.GetOrdinal("AlphaBatchID"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatCost")) Then
			m_FreeStockValueatCost = Reader.GetValue(Reader.GetOrdinal("FreeStockValueatCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatCost")) Then
			m_FreeStockTaxatCost = Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatPurchaseprice")) Then
			m_FreeStockValueatPurchaseprice = Reader.GetValue(Reader.GetOrdinal("FreeStockValueatPurchaseprice"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockValueatSaleprice")) Then
			m_FreeStockValueatSaleprice = Reader.GetValue(Reader.GetOrdinal("FreeStockValueatSaleprice"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatPurchaseprice")) Then
			m_FreeStockTaxatPurchaseprice = Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatPurchaseprice"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockTaxatSalePrice")) Then
			m_FreeStockTaxatSalePrice = Reader.GetValue(Reader.GetOrdinal("FreeStockTaxatSalePrice"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedStock")) Then
			m_ReservedStock = Reader.GetValue(Reader.GetOrdinal("ReservedStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedFreeStock")) Then
			m_ReservedFreeStock = Reader.GetValue(Reader.GetOrdinal("ReservedFreeStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("ReservedDisStock")) Then
			m_ReservedDisStock = Reader.GetValue(Reader.GetOrdinal("ReservedDisStock"))
		End If
		' If the provider returns this column as a Boolean, VB converts True to -1, not 1, so a
		' StockExist loaded from such a column reads back as -1.
		If Not Reader.IsDBNull(Reader.GetOrdinal("StockExist")) Then
			m_StockExist = Reader.GetValue(Reader.GetOrdinal("StockExist"))
		End If
		' The same Boolean conversion applies here: False loads as 0 and True as -1.
		If Not Reader.IsDBNull(Reader.GetOrdinal("StockCorrection")) Then
			m_StockCorrection = Reader.GetValue(Reader.GetOrdinal("StockCorrection"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("CountedStock")) Then
			m_CountedStock = Reader.GetValue(Reader.GetOrdinal("CountedStock"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("StockDiscrepancy")) Then
			m_StockDiscrepancy = Reader.GetValue(Reader.GetOrdinal("StockDiscrepancy"))
		End If
		' A text column holding "True" or "False" converts to the matching Boolean. Text that is
		' neither a Boolean word nor a number throws InvalidCastException.
		If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQtyasNewBatch")) Then
			m_LooseQtyasNewBatch = Reader.GetValue(Reader.GetOrdinal("LooseQtyasNewBatch"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("WebBatchCode")) Then
			m_WebBatchCode = Reader.GetValue(Reader.GetOrdinal("WebBatchCode"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalRate")) Then
			m_OriginalRate = Reader.GetValue(Reader.GetOrdinal("OriginalRate"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("PriceRevisionCode")) Then
			m_PriceRevisionCode = Reader.GetValue(Reader.GetOrdinal("PriceRevisionCode"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("AdditionalCost")) Then
			m_AdditionalCost = Reader.GetValue(Reader.GetOrdinal("AdditionalCost"))
		End If
		If Not Reader.IsDBNull(Reader.GetOrdinal("OriginalItemCost")) Then
			m_OriginalItemCost = Reader.GetValue(Reader.GetOrdinal("OriginalItemCost"))
		End If
		' Each column name appears as a string in several places: the two GetOrdinal calls here,
		' plus the DirtyFields key, the AssignmentParams key, the ExpressionParams key and the
		' ExpressionFoundException argument in its property. Adding or renaming a field means
		' keeping all of these, along with the field and the property, in step.
		If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCostIncludesTax")) Then
			' This is the last column read. On success the method returns with every named column
			' either copied into its field or, where the column was NULL, left at its earlier
			' value.
			m_ItemCostIncludesTax = Reader.GetValue(Reader.GetOrdinal("ItemCostIncludesTax"))
		End If

		Catch ex As Exception
			' Rethrows the same exception object, so a load failure always reaches the caller.
			' Nothing is logged or swallowed here, and fields already assigned are not rolled
			' back.
			Throw ex
		End Try
	End Sub

End Class
