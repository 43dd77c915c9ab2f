Option Explicit On
Imports System.Data

''' <summary>
''' Base for one row of the ProformaProductSaleInformation table. Each column has a private member,
''' a property that guards and tracks it, and a block in SetFieldValuesToFieldMembers that loads it
''' from a reader. The class is MustInherit and both constructors are Protected, so only a subclass
''' can be created. Serializable covers the private members. For serialization to succeed,
''' Fennoren.GenericWrapper has to be serializable as well.
''' </summary>
<Serializable()>  _
Public MustInherit Class GenericProformaProductSaleInformation
	Inherits Fennoren.GenericWrapper

	''' <summary>
	''' These members hold the in-memory copy of one row. Only the property setters and
	''' SetFieldValuesToFieldMembers write them. Until either runs they keep the type defaults: 0
	''' for numbers, Nothing for strings, False for Booleans and #1/1/0001 12:00:00 AM# for dates.
	''' After loading, a numeric 0 can mean a stored zero or a NULL column; for a never-loaded
	''' object it means neither was read.
	''' </summary>
	Private m_SeriesTransID As Int32
	''' <summary>
	''' No getter in this class combines members, and no setter writes any member but its own.
	''' Changing one column therefore never shifts the value another property returns.
	''' </summary>
	Private m_Terminalnumber As Int32
	Private m_Productcode As Int32
	Private m_Producttype As Int32
	Private m_Schedulecode As Int32
	''' <summary>
	''' m_Productalternatecodes is the first String member, and its default is Nothing rather than
	''' "". Code that reads it on an object with no loaded or assigned value has to allow for
	''' Nothing before calling string methods on it.
	''' </summary>
	Private m_Productalternatecodes As String
	Private m_BillNumber As Int32
	''' <summary>
	''' m_BNumber is a String while m_BillNumber above is an Int32. The two are held separately, and
	''' nothing in this class checks that one agrees with the other.
	''' </summary>
	Private m_BNumber As String
	Private m_SeriesName As String
	''' <summary>
	''' m_ID takes whatever Int32 the setter or the loader supplies. This class neither generates
	''' nor reserves values for it, so a fresh object reads 0 until a row is loaded or a value is
	''' assigned.
	''' </summary>
	Private m_ID As Int32
	''' <summary>
	''' m_Transactiondate and m_Transactiontime further down are both full Date values. Each keeps
	''' the date part and time part it was given, and neither is trimmed to match the other.
	''' </summary>
	Private m_Transactiondate As Date
	''' <summary>
	''' Quantities are Double, so fractions such as 2.5 are kept exactly. Decimal sums are binary
	''' approximations, though: 0.1 + 0.2 gives 0.30000000000000004, so comparing quantities with =
	''' can fail where a decimal type would succeed.
	''' </summary>
	Private m_Quantity As Double
	Private m_Batchcode As Int32
	Private m_Batchdescription As String
	''' <summary>
	''' No code relates m_Expirydate to m_ManufacturingDate. An expiry date earlier than the
	''' manufacturing date is held exactly as loaded or assigned.
	''' </summary>
	Private m_Expirydate As Date
	Private m_Schemecode As Int32
	Private m_Freequantity As Double
	Private m_FreeProductCode As Int32
	Private m_FreeBatchCode As Int32
	Private m_Taxid As Int32
	Private m_Discountamount As Double
	Private m_Taxamount As Double
	Private m_Transactionamount As Double
	Private m_Itemcost As Double
	''' <summary>
	''' m_Transactionvalidity is an Int32 rather than a Boolean, so values such as 2 or -1 are
	''' stored as they come instead of being collapsed to True or False.
	''' </summary>
	Private m_Transactionvalidity As Int32
	Private m_Transactiontime As Date
	Private m_Adjustmenttype As Int32
	Private m_Remarks As String
	Private m_MRP As Double
	Private m_MRPTotal As Double
	''' <summary>
	''' m_Discounteligible is likewise an Int32. A stored 5 reads back as 5, not as True, so callers
	''' testing it must compare numbers.
	''' </summary>
	Private m_Discounteligible As Int32
	Private m_Rate As Double
	Private m_Locationid As Int32
	''' <summary>
	''' m_Purchaseunit and m_Saleunit are Doubles, so a part unit such as 0.5 is kept without
	''' rounding. No member relates the two units to each other or to the quantities.
	''' </summary>
	Private m_Purchaseunit As Double
	Private m_Saleunit As Double
	Private m_Dosageinfo As String
	Private m_Wastage As Double
	Private m_Repackqty As Double
	''' <summary>
	''' Single rather than Double, as is m_CST, so only about seven significant digits survive. A
	''' Double 0.1 stored into this member and widened back comes out as 0.100000001490116.
	''' </summary>
	Private m_Cashdiscount As Single
	Private m_Salestaxcode As Int32
	Private m_PurchaseTaxCode As Int32
	Private m_CST As Single
	''' <summary>
	''' m_Username is written only by its setter and by the loader. Nothing in this class fills it
	''' in automatically before a save.
	''' </summary>
	Private m_Username As String
	Private m_Surchargebeforetax As Double
	Private m_Surchargeaftertax As Double
	Private m_Rstamt As Double
	Private m_TaxonMRP As Double
	Private m_Tngstamount As Double
	Private m_SconST As Double
	Private m_PriceLevel As Int32
	Private m_Billpromotioncode As Int32
	Private m_Otherdiscount As Double
	Private m_Lastadjustmentdate As Date
	Private m_IsTaxInclusive As Boolean
	Private m_IsTaxBeforeDiscount As Boolean
	Private m_ConversionFactor As String
	Private m_StockNotAffected As Boolean
	Private m_AdjustmentMode As String
	Private m_ReferenceNumber As String
	''' <summary>
	''' m_ReferenceDate is independent of the String m_ReferenceNumber above. Setting or loading one
	''' leaves the other's member, dirty entry and queued value as they were.
	''' </summary>
	Private m_ReferenceDate As Date
	Private m_IsStatisticsUpdated As Boolean
	Private m_BulkRate As Double
	Private m_BulkQuantity As Double
	Private m_PurchasePrice As Double
	Private m_RetailerPrice As Double
	Private m_UnitRate As Double
	''' <summary>
	''' m_ManufacturingDate, like every Date member, holds #1/1/0001 12:00:00 AM# on an object that
	''' has loaded nothing, which is also what a NULL column leaves behind.
	''' </summary>
	Private m_ManufacturingDate As Date
	Private m_FreeProductGroupID As Int32
	Private m_FreeTag As Int32
	Private m_FreeVatAmount As Double
	Private m_SalePrice As Double
	Private m_DiscountPercentage As Double
	Private m_MarginPercentage As Double
	Private m_ExciseDuty As Double
	Private m_ManufacturerCode As String
	Private m_DivisionCode As String
	Private m_LooseQuantity As Double
	Private m_DiscountStock As Double
	''' <summary>
	''' Byte holds 0 to 255 only. The loader raises OverflowException for a column value outside
	''' that range.
	''' </summary>
	Private m_AdjustmentId As Byte
	''' <summary>
	''' m_ReworkedSalePrice is separate from m_SalePrice. Neither is copied into the other on load
	''' or on set.
	''' </summary>
	Private m_ReworkedSalePrice As Double
	Private m_IsDiscountAmount As Boolean
	''' <summary>
	''' m_PickListNumber, m_RackCode and m_GroupPLNumber are unrelated Int32 members here. Assigning
	''' one does not assign, clear or mark dirty any of the others.
	''' </summary>
	Private m_PickListNumber As Int32
	Private m_RackCode As Int32
	Private m_PickListDate As Date
	Private m_FreeStockCheck As Boolean
	Private m_DiscountStockCheck As Boolean
	Private m_CostOfSales As Double
	''' <summary>
	''' m_CSTCode is an Int32 column distinct from the Single m_CST. The loader converts each with
	''' its own type, so a fractional 2.5 read into CST stays 2.5, while the same value read into
	''' CSTCode is rounded to even and becomes 2.
	''' </summary>
	Private m_CSTCode As Int32
	Private m_GroupPLNumber As Int32
	''' <summary>
	''' m_TempID is loaded and queued like any other column. Nothing in this class resets it between
	''' loads or before a save.
	''' </summary>
	Private m_TempID As Int32
	''' <summary>
	''' m_FreeGroupID4Printing is the last member, and its block is the last in
	''' SetFieldValuesToFieldMembers. A failure on any earlier column leaves it at whatever it held
	''' before the load began.
	''' </summary>
	Private m_FreeGroupID4Printing As Int32

	''' <summary>
	''' Every property in this class follows this same pattern, so the rules noted here apply to all
	''' of them. Getter and setter both check IsAffected first. When it is True even a read throws,
	''' so code that has to inspect such a record can't go through these properties.
	''' </summary>
	Public Property SeriesTransID() As Int32
		Get
			' Returns the in-memory member, not a fresh database read. A column changed in the
			' table after loading is not seen here until the row is loaded again.
			If IsAffected = False Then
				Return m_SeriesTransID
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			' The IsAffected test comes before the expression test. On a record with IsAffected
			' True the exception is therefore always
			' NoCurrentProformaProductSaleInformationException, even when an expression is also
			' registered for the column.
			If IsAffected = False Then
				' A column may carry either an expression or a plain value, never both. If
				' ExpressionParams already holds "@param_SeriesTransID", the assignment is refused
				' before anything changes: the member, DirtyFields and AssignmentParams keep their
				' earlier contents.
				If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
					' ExpressionFoundException receives the property name, not the "@param_" key.
					Throw New Fennoren.ExpressionFoundException("SeriesTransID")
				Else
					' There is no comparison with the current value and no range check. Assigning
					' the same number again, zero or a negative still marks the column dirty and
					' queues it for saving.
					m_SeriesTransID = value
					' DirtyFields uses the bare column name as both key and value, so it has to
					' match the column name read by the loader. Assigning through the indexer
					' overwrites, so setting a property twice still leaves a single entry.
					DirtyFields.Item("SeriesTransID") = "SeriesTransID"
					' The parameter key is the column name with the "@param_" prefix, the same key
					' ExpressionParams is checked against above. Repeated sets keep only the last
					' value: after assigning 5 and then 7, the queued value is 7.
					AssignmentParams.Item("@param_SeriesTransID") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Terminalnumber is spelled with a lower-case n in every string that names it: the
	''' ExpressionParams key, the exception argument, both DirtyFields strings, the AssignmentParams
	''' key and both GetOrdinal calls in the loader. Renaming the column means changing all of these
	''' together.
	''' </summary>
	Public Property Terminalnumber() As Int32
		Get
			If IsAffected = False Then
				Return m_Terminalnumber
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Terminalnumber") Then
					Throw New Fennoren.ExpressionFoundException("Terminalnumber")
				Else
					' The member is written first, so a getter called straight after this setter
					' returns the new value even though nothing has been saved to the table yet.
					m_Terminalnumber = value
					DirtyFields.Item("Terminalnumber") = "Terminalnumber"
					' Only this one key is added for the column. The other columns' entries in
					' AssignmentParams and DirtyFields are left exactly as they were, so each set
					' adds to whatever earlier sets queued.
					AssignmentParams.Item("@param_Terminalnumber") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Productcode and FreeProductCode are separate columns. Assigning a product code leaves the
	''' free product code, its dirty entry and its queued parameter untouched.
	''' </summary>
	Public Property Productcode() As Int32
		Get
			If IsAffected = False Then
				Return m_Productcode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Productcode") Then
					Throw New Fennoren.ExpressionFoundException("Productcode")
				Else
					m_Productcode = value
					DirtyFields.Item("Productcode") = "Productcode"
					AssignmentParams.Item("@param_Productcode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Producttype accepts any Int32, including negatives. This setter checks the value against no
	''' list of product types.
	''' </summary>
	Public Property Producttype() As Int32
		Get
			If IsAffected = False Then
				Return m_Producttype
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Producttype") Then
					Throw New Fennoren.ExpressionFoundException("Producttype")
				Else
					m_Producttype = value
					DirtyFields.Item("Producttype") = "Producttype"
					AssignmentParams.Item("@param_Producttype") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Schedulecode follows the common pattern unchanged. On an object that has neither loaded a
	''' row nor been assigned a value, the getter returns 0.
	''' </summary>
	Public Property Schedulecode() As Int32
		Get
			If IsAffected = False Then
				Return m_Schedulecode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Schedulecode") Then
					Throw New Fennoren.ExpressionFoundException("Schedulecode")
				Else
					m_Schedulecode = value
					DirtyFields.Item("Schedulecode") = "Schedulecode"
					AssignmentParams.Item("@param_Schedulecode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' String properties accept Nothing. It is stored in the member and in AssignmentParams as
	''' Nothing, with no conversion to an empty string.
	''' </summary>
	Public Property Productalternatecodes() As String
		Get
			If IsAffected = False Then
				Return m_Productalternatecodes
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Productalternatecodes") Then
					Throw New Fennoren.ExpressionFoundException("Productalternatecodes")
				Else
					m_Productalternatecodes = value
					DirtyFields.Item("Productalternatecodes") = "Productalternatecodes"
					AssignmentParams.Item("@param_Productalternatecodes") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' BillNumber is an Int32, so text such as a formatted bill number can't be stored here.
	''' BNumber, the next property, is the String column.
	''' </summary>
	Public Property BillNumber() As Int32
		Get
			If IsAffected = False Then
				Return m_BillNumber
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BillNumber") Then
					Throw New Fennoren.ExpressionFoundException("BillNumber")
				Else
					' A BillNumber of 0 is stored and queued like any other number. On reading, 0
					' can't be told apart from a never-loaded member or a NULL column.
					m_BillNumber = value
					DirtyFields.Item("BillNumber") = "BillNumber"
					AssignmentParams.Item("@param_BillNumber") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' BNumber accepts both "" and Nothing, and the two are queued differently: the first as an
	''' empty string, the second as Nothing.
	''' </summary>
	Public Property BNumber() As String
		Get
			If IsAffected = False Then
				Return m_BNumber
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BNumber") Then
					Throw New Fennoren.ExpressionFoundException("BNumber")
				Else
					m_BNumber = value
					DirtyFields.Item("BNumber") = "BNumber"
					AssignmentParams.Item("@param_BNumber") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' SeriesName and SeriesTransID are unrelated in this class. Changing the series name neither
	''' changes nor clears SeriesTransID.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If IsAffected = False Then
				Return m_SeriesName
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then
					Throw New Fennoren.ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = value
					DirtyFields.Item("SeriesName") = "SeriesName"
					AssignmentParams.Item("@param_SeriesName") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' ID gets no special treatment here. It can be assigned, is marked dirty and is queued in
	''' AssignmentParams like any other column.
	''' </summary>
	Public Property ID() As Int32
		Get
			If IsAffected = False Then
				Return m_ID
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			' On an object that already holds a loaded row, giving ID a new value does not reload
			' anything. Only m_ID and the two dictionaries change, and the other members keep the
			' loaded row's values.
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ID") Then
					Throw New Fennoren.ExpressionFoundException("ID")
				Else
					m_ID = value
					DirtyFields.Item("ID") = "ID"
					AssignmentParams.Item("@param_ID") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Date properties read #1/1/0001 12:00:00 AM# until a value is loaded or assigned. A NULL
	''' column leaves that default in place.
	''' </summary>
	Public Property Transactiondate() As Date
		Get
			If IsAffected = False Then
				Return m_Transactiondate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Transactiondate") Then
					Throw New Fennoren.ExpressionFoundException("Transactiondate")
				Else
					' The Date is stored whole, time part included. Assigning #3/1/2024 10:30:00
					' AM# keeps the 10:30, and nothing truncates it to midnight.
					m_Transactiondate = value
					DirtyFields.Item("Transactiondate") = "Transactiondate"
					AssignmentParams.Item("@param_Transactiondate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Any Double is accepted, including zero, negatives and NaN. No check ties it to Freequantity,
	''' LooseQuantity, Purchaseunit or Saleunit.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If IsAffected = False Then
				Return m_Quantity
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Quantity") Then
					Throw New Fennoren.ExpressionFoundException("Quantity")
				Else
					m_Quantity = value
					DirtyFields.Item("Quantity") = "Quantity"
					AssignmentParams.Item("@param_Quantity") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Batchcode is an Int32 and Batchdescription a String, and the two are set one at a time.
	''' Setting only Batchcode queues only that column and leaves Batchdescription as loaded.
	''' </summary>
	Public Property Batchcode() As Int32
		Get
			If IsAffected = False Then
				Return m_Batchcode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Batchcode") Then
					Throw New Fennoren.ExpressionFoundException("Batchcode")
				Else
					m_Batchcode = value
					DirtyFields.Item("Batchcode") = "Batchcode"
					AssignmentParams.Item("@param_Batchcode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Batchdescription is not looked up from Batchcode. It holds only the text last loaded or
	''' assigned.
	''' </summary>
	Public Property Batchdescription() As String
		Get
			If IsAffected = False Then
				Return m_Batchdescription
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Batchdescription") Then
					Throw New Fennoren.ExpressionFoundException("Batchdescription")
				Else
					m_Batchdescription = value
					DirtyFields.Item("Batchdescription") = "Batchdescription"
					AssignmentParams.Item("@param_Batchdescription") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Expirydate accepts any Date, including the default #1/1/0001#. Assigning that default still
	''' marks the column dirty and queues it like any other date.
	''' </summary>
	Public Property Expirydate() As Date
		Get
			If IsAffected = False Then
				Return m_Expirydate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Expirydate") Then
					Throw New Fennoren.ExpressionFoundException("Expirydate")
				Else
					m_Expirydate = value
					DirtyFields.Item("Expirydate") = "Expirydate"
					AssignmentParams.Item("@param_Expirydate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Schemecode is a plain Int32 column here. Setting it changes neither Freequantity nor any
	''' discount column.
	''' </summary>
	Public Property Schemecode() As Int32
		Get
			If IsAffected = False Then
				Return m_Schemecode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Schemecode") Then
					Throw New Fennoren.ExpressionFoundException("Schemecode")
				Else
					m_Schemecode = value
					DirtyFields.Item("Schemecode") = "Schemecode"
					AssignmentParams.Item("@param_Schemecode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Freequantity is separate from Quantity. With Quantity 10 and Freequantity 2, the class holds
	''' both numbers as given and computes no combined figure of 12.
	''' </summary>
	Public Property Freequantity() As Double
		Get
			If IsAffected = False Then
				Return m_Freequantity
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Freequantity") Then
					Throw New Fennoren.ExpressionFoundException("Freequantity")
				Else
					m_Freequantity = value
					DirtyFields.Item("Freequantity") = "Freequantity"
					AssignmentParams.Item("@param_Freequantity") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' FreeProductCode and FreeBatchCode are set independently. Nothing checks that the free batch
	''' belongs to the free product.
	''' </summary>
	Public Property FreeProductCode() As Int32
		Get
			If IsAffected = False Then
				Return m_FreeProductCode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeProductCode") Then
					Throw New Fennoren.ExpressionFoundException("FreeProductCode")
				Else
					m_FreeProductCode = value
					DirtyFields.Item("FreeProductCode") = "FreeProductCode"
					AssignmentParams.Item("@param_FreeProductCode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' FreeBatchCode follows the common pattern. Assigning 0 marks it dirty just as a non-zero code
	''' does.
	''' </summary>
	Public Property FreeBatchCode() As Int32
		Get
			If IsAffected = False Then
				Return m_FreeBatchCode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeBatchCode") Then
					Throw New Fennoren.ExpressionFoundException("FreeBatchCode")
				Else
					m_FreeBatchCode = value
					DirtyFields.Item("FreeBatchCode") = "FreeBatchCode"
					AssignmentParams.Item("@param_FreeBatchCode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Taxid, Salestaxcode, PurchaseTaxCode and CSTCode are four separate Int32 columns. Setting
	''' any one of them leaves the other three unchanged.
	''' </summary>
	Public Property Taxid() As Int32
		Get
			If IsAffected = False Then
				Return m_Taxid
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Taxid") Then
					Throw New Fennoren.ExpressionFoundException("Taxid")
				Else
					m_Taxid = value
					DirtyFields.Item("Taxid") = "Taxid"
					AssignmentParams.Item("@param_Taxid") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Discountamount accepts negatives as well as amounts larger than Transactionamount. A value
	''' of -5 is stored and queued as -5.
	''' </summary>
	Public Property Discountamount() As Double
		Get
			If IsAffected = False Then
				Return m_Discountamount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Discountamount") Then
					Throw New Fennoren.ExpressionFoundException("Discountamount")
				Else
					m_Discountamount = value
					DirtyFields.Item("Discountamount") = "Discountamount"
					AssignmentParams.Item("@param_Discountamount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Taxamount is not computed from Taxid or any amount column. It holds only what was last
	''' loaded or assigned.
	''' </summary>
	Public Property Taxamount() As Double
		Get
			If IsAffected = False Then
				Return m_Taxamount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Taxamount") Then
					Throw New Fennoren.ExpressionFoundException("Taxamount")
				Else
					m_Taxamount = value
					DirtyFields.Item("Taxamount") = "Taxamount"
					AssignmentParams.Item("@param_Taxamount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Transactionamount is stored as given. The class does not recompute it when Quantity, Rate,
	''' Discountamount or Taxamount change, so callers changing those must set it themselves.
	''' </summary>
	Public Property Transactionamount() As Double
		Get
			If IsAffected = False Then
				Return m_Transactionamount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Transactionamount") Then
					Throw New Fennoren.ExpressionFoundException("Transactionamount")
				Else
					m_Transactionamount = value
					DirtyFields.Item("Transactionamount") = "Transactionamount"
					AssignmentParams.Item("@param_Transactionamount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Itemcost and CostOfSales are separate Double columns. Neither is derived from Quantity or
	''' from the other.
	''' </summary>
	Public Property Itemcost() As Double
		Get
			If IsAffected = False Then
				Return m_Itemcost
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Itemcost") Then
					Throw New Fennoren.ExpressionFoundException("Itemcost")
				Else
					m_Itemcost = value
					DirtyFields.Item("Itemcost") = "Itemcost"
					AssignmentParams.Item("@param_Itemcost") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Transactionvalidity takes any Int32. The setter does not restrict it to 0 and 1.
	''' </summary>
	Public Property Transactionvalidity() As Int32
		Get
			If IsAffected = False Then
				Return m_Transactionvalidity
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Transactionvalidity") Then
					Throw New Fennoren.ExpressionFoundException("Transactionvalidity")
				Else
					m_Transactionvalidity = value
					DirtyFields.Item("Transactionvalidity") = "Transactionvalidity"
					AssignmentParams.Item("@param_Transactionvalidity") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Transactiontime is a Date of its own. Assigning it leaves Transactiondate, its dirty entry
	''' and its queued value as they were.
	''' </summary>
	Public Property Transactiontime() As Date
		Get
			If IsAffected = False Then
				Return m_Transactiontime
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Transactiontime") Then
					Throw New Fennoren.ExpressionFoundException("Transactiontime")
				Else
					m_Transactiontime = value
					DirtyFields.Item("Transactiontime") = "Transactiontime"
					AssignmentParams.Item("@param_Transactiontime") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Adjustmenttype (Int32), AdjustmentId (Byte) and AdjustmentMode (String) are three columns
	''' with three types. A number valid for Adjustmenttype, such as 300, would not fit
	''' AdjustmentId.
	''' </summary>
	Public Property Adjustmenttype() As Int32
		Get
			If IsAffected = False Then
				Return m_Adjustmenttype
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Adjustmenttype") Then
					Throw New Fennoren.ExpressionFoundException("Adjustmenttype")
				Else
					m_Adjustmenttype = value
					DirtyFields.Item("Adjustmenttype") = "Adjustmenttype"
					AssignmentParams.Item("@param_Adjustmenttype") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Remarks stores text exactly as given, with no trimming and no length check, so leading and
	''' trailing spaces are queued too.
	''' </summary>
	Public Property Remarks() As String
		Get
			If IsAffected = False Then
				Return m_Remarks
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New Fennoren.ExpressionFoundException("Remarks")
				Else
					m_Remarks = value
					DirtyFields.Item("Remarks") = "Remarks"
					AssignmentParams.Item("@param_Remarks") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' MRP is a Double with no lower bound. Zero and negative prices are accepted and queued.
	''' </summary>
	Public Property MRP() As Double
		Get
			If IsAffected = False Then
				Return m_MRP
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MRP") Then
					Throw New Fennoren.ExpressionFoundException("MRP")
				Else
					m_MRP = value
					DirtyFields.Item("MRP") = "MRP"
					AssignmentParams.Item("@param_MRP") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' MRPTotal is not kept in step with MRP and Quantity. After setting MRP to 10 and Quantity to
	''' 3, MRPTotal still reads whatever was last loaded or assigned, not 30.
	''' </summary>
	Public Property MRPTotal() As Double
		Get
			If IsAffected = False Then
				Return m_MRPTotal
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MRPTotal") Then
					Throw New Fennoren.ExpressionFoundException("MRPTotal")
				Else
					m_MRPTotal = value
					DirtyFields.Item("MRPTotal") = "MRPTotal"
					AssignmentParams.Item("@param_MRPTotal") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Discounteligible takes any Int32. No other property reads it, so setting it changes no
	''' discount value.
	''' </summary>
	Public Property Discounteligible() As Int32
		Get
			If IsAffected = False Then
				Return m_Discounteligible
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Discounteligible") Then
					Throw New Fennoren.ExpressionFoundException("Discounteligible")
				Else
					m_Discounteligible = value
					DirtyFields.Item("Discounteligible") = "Discounteligible"
					AssignmentParams.Item("@param_Discounteligible") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Rate, UnitRate, SalePrice, ReworkedSalePrice and MRP are independent columns here. Changing
	''' one leaves the others untouched.
	''' </summary>
	Public Property Rate() As Double
		Get
			If IsAffected = False Then
				Return m_Rate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Rate") Then
					Throw New Fennoren.ExpressionFoundException("Rate")
				Else
					m_Rate = value
					DirtyFields.Item("Rate") = "Rate"
					AssignmentParams.Item("@param_Rate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Locationid is an ordinary Int32 column. Assigning it does not move, reload or re-query the
	''' record.
	''' </summary>
	Public Property Locationid() As Int32
		Get
			If IsAffected = False Then
				Return m_Locationid
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Locationid") Then
					Throw New Fennoren.ExpressionFoundException("Locationid")
				Else
					m_Locationid = value
					DirtyFields.Item("Locationid") = "Locationid"
					AssignmentParams.Item("@param_Locationid") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Purchaseunit is stored as given. No code divides or multiplies Quantity by it.
	''' </summary>
	Public Property Purchaseunit() As Double
		Get
			If IsAffected = False Then
				Return m_Purchaseunit
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Purchaseunit") Then
					Throw New Fennoren.ExpressionFoundException("Purchaseunit")
				Else
					m_Purchaseunit = value
					DirtyFields.Item("Purchaseunit") = "Purchaseunit"
					AssignmentParams.Item("@param_Purchaseunit") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Saleunit is independent of Purchaseunit. A Saleunit of 10 against a Purchaseunit of 1 is
	''' stored without checking that the two agree.
	''' </summary>
	Public Property Saleunit() As Double
		Get
			If IsAffected = False Then
				Return m_Saleunit
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Saleunit") Then
					Throw New Fennoren.ExpressionFoundException("Saleunit")
				Else
					m_Saleunit = value
					DirtyFields.Item("Saleunit") = "Saleunit"
					AssignmentParams.Item("@param_Saleunit") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Dosageinfo is free text, stored and queued exactly as assigned, Nothing included.
	''' </summary>
	Public Property Dosageinfo() As String
		Get
			If IsAffected = False Then
				Return m_Dosageinfo
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Dosageinfo") Then
					Throw New Fennoren.ExpressionFoundException("Dosageinfo")
				Else
					m_Dosageinfo = value
					DirtyFields.Item("Dosageinfo") = "Dosageinfo"
					AssignmentParams.Item("@param_Dosageinfo") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Wastage is a Double that is not subtracted from Quantity anywhere in this class.
	''' </summary>
	Public Property Wastage() As Double
		Get
			If IsAffected = False Then
				Return m_Wastage
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Wastage") Then
					Throw New Fennoren.ExpressionFoundException("Wastage")
				Else
					m_Wastage = value
					DirtyFields.Item("Wastage") = "Wastage"
					AssignmentParams.Item("@param_Wastage") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Repackqty is stored as given. No other quantity in this class is recomputed from it.
	''' </summary>
	Public Property Repackqty() As Double
		Get
			If IsAffected = False Then
				Return m_Repackqty
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Repackqty") Then
					Throw New Fennoren.ExpressionFoundException("Repackqty")
				Else
					m_Repackqty = value
					DirtyFields.Item("Repackqty") = "Repackqty"
					AssignmentParams.Item("@param_Repackqty") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Cashdiscount takes a Single. A Double passed by a caller is narrowed before this setter
	''' runs, so the value queued in AssignmentParams is already rounded to Single precision.
	''' </summary>
	Public Property Cashdiscount() As Single
		Get
			If IsAffected = False Then
				Return m_Cashdiscount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Single)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Cashdiscount") Then
					Throw New Fennoren.ExpressionFoundException("Cashdiscount")
				Else
					m_Cashdiscount = value
					DirtyFields.Item("Cashdiscount") = "Cashdiscount"
					AssignmentParams.Item("@param_Cashdiscount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Salestaxcode is independent of Taxid. Both can hold different codes at once, and nothing
	''' here reconciles them.
	''' </summary>
	Public Property Salestaxcode() As Int32
		Get
			If IsAffected = False Then
				Return m_Salestaxcode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Salestaxcode") Then
					Throw New Fennoren.ExpressionFoundException("Salestaxcode")
				Else
					m_Salestaxcode = value
					DirtyFields.Item("Salestaxcode") = "Salestaxcode"
					AssignmentParams.Item("@param_Salestaxcode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' PurchaseTaxCode follows the common pattern, with no link to Salestaxcode or CSTCode.
	''' </summary>
	Public Property PurchaseTaxCode() As Int32
		Get
			If IsAffected = False Then
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
					Throw New Fennoren.ExpressionFoundException("PurchaseTaxCode")
				Else
					m_PurchaseTaxCode = value
					DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
					AssignmentParams.Item("@param_PurchaseTaxCode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' CST is Single like Cashdiscount, and its queued parameter value is a boxed Single. CSTCode
	''' is a separate Int32 column and is not affected by setting this one.
	''' </summary>
	Public Property CST() As Single
		Get
			If IsAffected = False Then
				Return m_CST
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Single)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CST") Then
					Throw New Fennoren.ExpressionFoundException("CST")
				Else
					m_CST = value
					DirtyFields.Item("CST") = "CST"
					AssignmentParams.Item("@param_CST") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Username is stored as given. An assignment of Nothing replaces a loaded name with Nothing
	''' and queues Nothing.
	''' </summary>
	Public Property Username() As String
		Get
			If IsAffected = False Then
				Return m_Username
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Username") Then
					Throw New Fennoren.ExpressionFoundException("Username")
				Else
					m_Username = value
					DirtyFields.Item("Username") = "Username"
					AssignmentParams.Item("@param_Username") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Surchargebeforetax and Surchargeaftertax are independent Doubles. This class applies neither
	''' of them to Taxamount or Transactionamount.
	''' </summary>
	Public Property Surchargebeforetax() As Double
		Get
			If IsAffected = False Then
				Return m_Surchargebeforetax
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Surchargebeforetax") Then
					Throw New Fennoren.ExpressionFoundException("Surchargebeforetax")
				Else
					m_Surchargebeforetax = value
					DirtyFields.Item("Surchargebeforetax") = "Surchargebeforetax"
					AssignmentParams.Item("@param_Surchargebeforetax") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Surchargeaftertax is not derived from Surchargebeforetax and Taxamount. Each keeps its own
	''' loaded or assigned value.
	''' </summary>
	Public Property Surchargeaftertax() As Double
		Get
			If IsAffected = False Then
				Return m_Surchargeaftertax
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Surchargeaftertax") Then
					Throw New Fennoren.ExpressionFoundException("Surchargeaftertax")
				Else
					m_Surchargeaftertax = value
					DirtyFields.Item("Surchargeaftertax") = "Surchargeaftertax"
					AssignmentParams.Item("@param_Surchargeaftertax") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Rstamt is a plain Double column here. The class computes nothing from it.
	''' </summary>
	Public Property Rstamt() As Double
		Get
			If IsAffected = False Then
				Return m_Rstamt
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Rstamt") Then
					Throw New Fennoren.ExpressionFoundException("Rstamt")
				Else
					m_Rstamt = value
					DirtyFields.Item("Rstamt") = "Rstamt"
					AssignmentParams.Item("@param_Rstamt") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' TaxonMRP is not computed from MRP. After MRP is set to 100, TaxonMRP still reads its
	''' previous value.
	''' </summary>
	Public Property TaxonMRP() As Double
		Get
			If IsAffected = False Then
				Return m_TaxonMRP
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TaxonMRP") Then
					Throw New Fennoren.ExpressionFoundException("TaxonMRP")
				Else
					m_TaxonMRP = value
					DirtyFields.Item("TaxonMRP") = "TaxonMRP"
					AssignmentParams.Item("@param_TaxonMRP") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Tngstamount is a plain Double column and is not included in any amount calculated in this
	''' class.
	''' </summary>
	Public Property Tngstamount() As Double
		Get
			If IsAffected = False Then
				Return m_Tngstamount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Tngstamount") Then
					Throw New Fennoren.ExpressionFoundException("Tngstamount")
				Else
					m_Tngstamount = value
					DirtyFields.Item("Tngstamount") = "Tngstamount"
					AssignmentParams.Item("@param_Tngstamount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' SconST is stored and queued as given, with no check against Surchargebeforetax or
	''' Surchargeaftertax.
	''' </summary>
	Public Property SconST() As Double
		Get
			If IsAffected = False Then
				Return m_SconST
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SconST") Then
					Throw New Fennoren.ExpressionFoundException("SconST")
				Else
					m_SconST = value
					DirtyFields.Item("SconST") = "SconST"
					AssignmentParams.Item("@param_SconST") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' PriceLevel takes any Int32. Changing it does not re-price Rate, SalePrice or any other price
	''' column.
	''' </summary>
	Public Property PriceLevel() As Int32
		Get
			If IsAffected = False Then
				Return m_PriceLevel
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PriceLevel") Then
					Throw New Fennoren.ExpressionFoundException("PriceLevel")
				Else
					m_PriceLevel = value
					DirtyFields.Item("PriceLevel") = "PriceLevel"
					AssignmentParams.Item("@param_PriceLevel") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Billpromotioncode is independent of Schemecode. Both may be set on the same record, and
	''' neither overrides the other.
	''' </summary>
	Public Property Billpromotioncode() As Int32
		Get
			If IsAffected = False Then
				Return m_Billpromotioncode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Billpromotioncode") Then
					Throw New Fennoren.ExpressionFoundException("Billpromotioncode")
				Else
					m_Billpromotioncode = value
					DirtyFields.Item("Billpromotioncode") = "Billpromotioncode"
					AssignmentParams.Item("@param_Billpromotioncode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Otherdiscount is not added to Discountamount by this class. Each discount column holds only
	''' its own value.
	''' </summary>
	Public Property Otherdiscount() As Double
		Get
			If IsAffected = False Then
				Return m_Otherdiscount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Otherdiscount") Then
					Throw New Fennoren.ExpressionFoundException("Otherdiscount")
				Else
					m_Otherdiscount = value
					DirtyFields.Item("Otherdiscount") = "Otherdiscount"
					AssignmentParams.Item("@param_Otherdiscount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' Lastadjustmentdate is not updated automatically when any adjustment column is set. It
	''' changes only when assigned or loaded.
	''' </summary>
	Public Property Lastadjustmentdate() As Date
		Get
			If IsAffected = False Then
				Return m_Lastadjustmentdate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Lastadjustmentdate") Then
					Throw New Fennoren.ExpressionFoundException("Lastadjustmentdate")
				Else
					m_Lastadjustmentdate = value
					DirtyFields.Item("Lastadjustmentdate") = "Lastadjustmentdate"
					AssignmentParams.Item("@param_Lastadjustmentdate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' After loading, Boolean properties can't tell NULL from False, because a NULL column leaves
	''' the member at its default of False.
	''' </summary>
	Public Property IsTaxInclusive() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsTaxInclusive
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsTaxInclusive") Then
					Throw New Fennoren.ExpressionFoundException("IsTaxInclusive")
				Else
					' True and False are both queued, so explicitly assigning False still marks
					' the column dirty and differs from never setting it.
					m_IsTaxInclusive = value
					DirtyFields.Item("IsTaxInclusive") = "IsTaxInclusive"
					AssignmentParams.Item("@param_IsTaxInclusive") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' IsTaxBeforeDiscount and IsTaxInclusive are stored flags only. Changing either one
	''' recalculates no amount in this class.
	''' </summary>
	Public Property IsTaxBeforeDiscount() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsTaxBeforeDiscount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsTaxBeforeDiscount") Then
					Throw New Fennoren.ExpressionFoundException("IsTaxBeforeDiscount")
				Else
					m_IsTaxBeforeDiscount = value
					DirtyFields.Item("IsTaxBeforeDiscount") = "IsTaxBeforeDiscount"
					AssignmentParams.Item("@param_IsTaxBeforeDiscount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' ConversionFactor is kept as a String, not a number. The class does no parsing, so any text,
	''' including an empty string, is stored and queued exactly as given.
	''' </summary>
	Public Property ConversionFactor() As String
		Get
			If IsAffected = False Then
				Return m_ConversionFactor
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ConversionFactor") Then
					Throw New Fennoren.ExpressionFoundException("ConversionFactor")
				Else
					m_ConversionFactor = value
					DirtyFields.Item("ConversionFactor") = "ConversionFactor"
					AssignmentParams.Item("@param_ConversionFactor") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' StockNotAffected is an ordinary column. Setting it only changes this member and its dirty
	''' and parameter entries; it does not touch IsAffected or the guard on the other properties.
	''' </summary>
	Public Property StockNotAffected() As Boolean
		Get
			If IsAffected = False Then
				Return m_StockNotAffected
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_StockNotAffected") Then
					Throw New Fennoren.ExpressionFoundException("StockNotAffected")
				Else
					m_StockNotAffected = value
					DirtyFields.Item("StockNotAffected") = "StockNotAffected"
					AssignmentParams.Item("@param_StockNotAffected") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' AdjustmentMode is a String. The setter does not restrict it to any set of modes.
	''' </summary>
	Public Property AdjustmentMode() As String
		Get
			If IsAffected = False Then
				Return m_AdjustmentMode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_AdjustmentMode") Then
					Throw New Fennoren.ExpressionFoundException("AdjustmentMode")
				Else
					m_AdjustmentMode = value
					DirtyFields.Item("AdjustmentMode") = "AdjustmentMode"
					AssignmentParams.Item("@param_AdjustmentMode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' ReferenceNumber is text, so a reference such as "0012" keeps its leading zeros.
	''' </summary>
	Public Property ReferenceNumber() As String
		Get
			If IsAffected = False Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
					Throw New Fennoren.ExpressionFoundException("ReferenceNumber")
				Else
					m_ReferenceNumber = value
					DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
					AssignmentParams.Item("@param_ReferenceNumber") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' ReferenceDate accepts any Date, and setting it leaves ReferenceNumber unchanged.
	''' </summary>
	Public Property ReferenceDate() As Date
		Get
			If IsAffected = False Then
				Return m_ReferenceDate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
					Throw New Fennoren.ExpressionFoundException("ReferenceDate")
				Else
					m_ReferenceDate = value
					DirtyFields.Item("ReferenceDate") = "ReferenceDate"
					AssignmentParams.Item("@param_ReferenceDate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' IsStatisticsUpdated is an ordinary flag. Setting it triggers nothing else in this class.
	''' </summary>
	Public Property IsStatisticsUpdated() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsStatisticsUpdated
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsStatisticsUpdated") Then
					Throw New Fennoren.ExpressionFoundException("IsStatisticsUpdated")
				Else
					m_IsStatisticsUpdated = value
					DirtyFields.Item("IsStatisticsUpdated") = "IsStatisticsUpdated"
					AssignmentParams.Item("@param_IsStatisticsUpdated") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' BulkRate and BulkQuantity are independent of Rate and Quantity. Setting a bulk value leaves
	''' the ordinary ones unchanged.
	''' </summary>
	Public Property BulkRate() As Double
		Get
			If IsAffected = False Then
				Return m_BulkRate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BulkRate") Then
					Throw New Fennoren.ExpressionFoundException("BulkRate")
				Else
					m_BulkRate = value
					DirtyFields.Item("BulkRate") = "BulkRate"
					AssignmentParams.Item("@param_BulkRate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' BulkQuantity follows the common pattern. A value of 0 is queued like any other.
	''' </summary>
	Public Property BulkQuantity() As Double
		Get
			If IsAffected = False Then
				Return m_BulkQuantity
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_BulkQuantity") Then
					Throw New Fennoren.ExpressionFoundException("BulkQuantity")
				Else
					m_BulkQuantity = value
					DirtyFields.Item("BulkQuantity") = "BulkQuantity"
					AssignmentParams.Item("@param_BulkQuantity") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' PurchasePrice is not used to compute MarginPercentage or CostOfSales here.
	''' </summary>
	Public Property PurchasePrice() As Double
		Get
			If IsAffected = False Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
					Throw New Fennoren.ExpressionFoundException("PurchasePrice")
				Else
					m_PurchasePrice = value
					DirtyFields.Item("PurchasePrice") = "PurchasePrice"
					AssignmentParams.Item("@param_PurchasePrice") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' RetailerPrice is a separate price column. Changing it leaves SalePrice and MRP as they were.
	''' </summary>
	Public Property RetailerPrice() As Double
		Get
			If IsAffected = False Then
				Return m_RetailerPrice
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_RetailerPrice") Then
					Throw New Fennoren.ExpressionFoundException("RetailerPrice")
				Else
					m_RetailerPrice = value
					DirtyFields.Item("RetailerPrice") = "RetailerPrice"
					AssignmentParams.Item("@param_RetailerPrice") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' UnitRate is not derived from Rate and Purchaseunit. Each holds its own loaded or assigned
	''' value.
	''' </summary>
	Public Property UnitRate() As Double
		Get
			If IsAffected = False Then
				Return m_UnitRate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_UnitRate") Then
					Throw New Fennoren.ExpressionFoundException("UnitRate")
				Else
					m_UnitRate = value
					DirtyFields.Item("UnitRate") = "UnitRate"
					AssignmentParams.Item("@param_UnitRate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' ManufacturingDate follows the Date pattern. Setting it leaves Expirydate untouched.
	''' </summary>
	Public Property ManufacturingDate() As Date
		Get
			If IsAffected = False Then
				Return m_ManufacturingDate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ManufacturingDate") Then
					Throw New Fennoren.ExpressionFoundException("ManufacturingDate")
				Else
					m_ManufacturingDate = value
					DirtyFields.Item("ManufacturingDate") = "ManufacturingDate"
					AssignmentParams.Item("@param_ManufacturingDate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' FreeProductGroupID is independent of FreeGroupID4Printing. The two Int32 columns can hold
	''' different numbers at the same time.
	''' </summary>
	Public Property FreeProductGroupID() As Int32
		Get
			If IsAffected = False Then
				Return m_FreeProductGroupID
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeProductGroupID") Then
					Throw New Fennoren.ExpressionFoundException("FreeProductGroupID")
				Else
					m_FreeProductGroupID = value
					DirtyFields.Item("FreeProductGroupID") = "FreeProductGroupID"
					AssignmentParams.Item("@param_FreeProductGroupID") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' FreeTag takes any Int32. No code in this class gives particular values special meaning.
	''' </summary>
	Public Property FreeTag() As Int32
		Get
			If IsAffected = False Then
				Return m_FreeTag
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeTag") Then
					Throw New Fennoren.ExpressionFoundException("FreeTag")
				Else
					m_FreeTag = value
					DirtyFields.Item("FreeTag") = "FreeTag"
					AssignmentParams.Item("@param_FreeTag") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' FreeVatAmount is not computed from Freequantity or from any tax column.
	''' </summary>
	Public Property FreeVatAmount() As Double
		Get
			If IsAffected = False Then
				Return m_FreeVatAmount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeVatAmount") Then
					Throw New Fennoren.ExpressionFoundException("FreeVatAmount")
				Else
					m_FreeVatAmount = value
					DirtyFields.Item("FreeVatAmount") = "FreeVatAmount"
					AssignmentParams.Item("@param_FreeVatAmount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' SalePrice is a separate column. Setting it changes neither ReworkedSalePrice nor Rate.
	''' </summary>
	Public Property SalePrice() As Double
		Get
			If IsAffected = False Then
				Return m_SalePrice
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SalePrice") Then
					Throw New Fennoren.ExpressionFoundException("SalePrice")
				Else
					m_SalePrice = value
					DirtyFields.Item("SalePrice") = "SalePrice"
					AssignmentParams.Item("@param_SalePrice") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' DiscountPercentage, Discountamount, Otherdiscount and Cashdiscount are separate columns.
	''' Setting one recalculates none of the others, whatever IsDiscountAmount holds.
	''' </summary>
	Public Property DiscountPercentage() As Double
		Get
			If IsAffected = False Then
				Return m_DiscountPercentage
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DiscountPercentage") Then
					Throw New Fennoren.ExpressionFoundException("DiscountPercentage")
				Else
					m_DiscountPercentage = value
					DirtyFields.Item("DiscountPercentage") = "DiscountPercentage"
					AssignmentParams.Item("@param_DiscountPercentage") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' MarginPercentage is stored, not derived. With PurchasePrice 80 and SalePrice 100, it still
	''' reads whatever was last loaded or assigned, not 20 or 25.
	''' </summary>
	Public Property MarginPercentage() As Double
		Get
			If IsAffected = False Then
				Return m_MarginPercentage
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_MarginPercentage") Then
					Throw New Fennoren.ExpressionFoundException("MarginPercentage")
				Else
					m_MarginPercentage = value
					DirtyFields.Item("MarginPercentage") = "MarginPercentage"
					AssignmentParams.Item("@param_MarginPercentage") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' ExciseDuty is a plain Double. The class adds it to no amount.
	''' </summary>
	Public Property ExciseDuty() As Double
		Get
			If IsAffected = False Then
				Return m_ExciseDuty
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ExciseDuty") Then
					Throw New Fennoren.ExpressionFoundException("ExciseDuty")
				Else
					m_ExciseDuty = value
					DirtyFields.Item("ExciseDuty") = "ExciseDuty"
					AssignmentParams.Item("@param_ExciseDuty") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' ManufacturerCode is a String, so a code with leading zeros such as "007" keeps them, unlike
	''' the Int32 code columns.
	''' </summary>
	Public Property ManufacturerCode() As String
		Get
			If IsAffected = False Then
				Return m_ManufacturerCode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
					Throw New Fennoren.ExpressionFoundException("ManufacturerCode")
				Else
					m_ManufacturerCode = value
					DirtyFields.Item("ManufacturerCode") = "ManufacturerCode"
					AssignmentParams.Item("@param_ManufacturerCode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' DivisionCode is text like ManufacturerCode. Nothing checks that the division belongs to the
	''' manufacturer.
	''' </summary>
	Public Property DivisionCode() As String
		Get
			If IsAffected = False Then
				Return m_DivisionCode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DivisionCode") Then
					Throw New Fennoren.ExpressionFoundException("DivisionCode")
				Else
					m_DivisionCode = value
					DirtyFields.Item("DivisionCode") = "DivisionCode"
					AssignmentParams.Item("@param_DivisionCode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' LooseQuantity is held apart from Quantity. The class adds neither to the other.
	''' </summary>
	Public Property LooseQuantity() As Double
		Get
			If IsAffected = False Then
				Return m_LooseQuantity
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_LooseQuantity") Then
					Throw New Fennoren.ExpressionFoundException("LooseQuantity")
				Else
					m_LooseQuantity = value
					DirtyFields.Item("LooseQuantity") = "LooseQuantity"
					AssignmentParams.Item("@param_LooseQuantity") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' DiscountStock is a Double, while DiscountStockCheck further down is a separate Boolean.
	''' Setting the amount does not set the flag.
	''' </summary>
	Public Property DiscountStock() As Double
		Get
			If IsAffected = False Then
				Return m_DiscountStock
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DiscountStock") Then
					Throw New Fennoren.ExpressionFoundException("DiscountStock")
				Else
					m_DiscountStock = value
					DirtyFields.Item("DiscountStock") = "DiscountStock"
					AssignmentParams.Item("@param_DiscountStock") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' The setter takes a Byte. A caller passing an Integer outside 0 to 255 gets OverflowException
	''' at the call, before IsAffected is checked.
	''' </summary>
	Public Property AdjustmentId() As Byte
		Get
			If IsAffected = False Then
				Return m_AdjustmentId
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Byte)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_AdjustmentId") Then
					Throw New Fennoren.ExpressionFoundException("AdjustmentId")
				Else
					m_AdjustmentId = value
					DirtyFields.Item("AdjustmentId") = "AdjustmentId"
					AssignmentParams.Item("@param_AdjustmentId") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' ReworkedSalePrice is stored as given and is never filled from SalePrice.
	''' </summary>
	Public Property ReworkedSalePrice() As Double
		Get
			If IsAffected = False Then
				Return m_ReworkedSalePrice
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ReworkedSalePrice") Then
					Throw New Fennoren.ExpressionFoundException("ReworkedSalePrice")
				Else
					m_ReworkedSalePrice = value
					DirtyFields.Item("ReworkedSalePrice") = "ReworkedSalePrice"
					AssignmentParams.Item("@param_ReworkedSalePrice") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' IsDiscountAmount is stored only. Flipping it does not convert Discountamount into a
	''' percentage or back.
	''' </summary>
	Public Property IsDiscountAmount() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsDiscountAmount
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsDiscountAmount") Then
					Throw New Fennoren.ExpressionFoundException("IsDiscountAmount")
				Else
					m_IsDiscountAmount = value
					DirtyFields.Item("IsDiscountAmount") = "IsDiscountAmount"
					AssignmentParams.Item("@param_IsDiscountAmount") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' PickListNumber is independent of GroupPLNumber. Both are queued separately when assigned.
	''' </summary>
	Public Property PickListNumber() As Int32
		Get
			If IsAffected = False Then
				Return m_PickListNumber
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PickListNumber") Then
					Throw New Fennoren.ExpressionFoundException("PickListNumber")
				Else
					m_PickListNumber = value
					DirtyFields.Item("PickListNumber") = "PickListNumber"
					AssignmentParams.Item("@param_PickListNumber") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' RackCode is a plain Int32 column with no check against Locationid.
	''' </summary>
	Public Property RackCode() As Int32
		Get
			If IsAffected = False Then
				Return m_RackCode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_RackCode") Then
					Throw New Fennoren.ExpressionFoundException("RackCode")
				Else
					m_RackCode = value
					DirtyFields.Item("RackCode") = "RackCode"
					AssignmentParams.Item("@param_RackCode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' PickListDate follows the Date pattern. Setting it leaves PickListNumber unchanged.
	''' </summary>
	Public Property PickListDate() As Date
		Get
			If IsAffected = False Then
				Return m_PickListDate
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_PickListDate") Then
					Throw New Fennoren.ExpressionFoundException("PickListDate")
				Else
					m_PickListDate = value
					DirtyFields.Item("PickListDate") = "PickListDate"
					AssignmentParams.Item("@param_PickListDate") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' FreeStockCheck is a stored flag. Freequantity is not checked or changed when it is set.
	''' </summary>
	Public Property FreeStockCheck() As Boolean
		Get
			If IsAffected = False Then
				Return m_FreeStockCheck
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeStockCheck") Then
					Throw New Fennoren.ExpressionFoundException("FreeStockCheck")
				Else
					m_FreeStockCheck = value
					DirtyFields.Item("FreeStockCheck") = "FreeStockCheck"
					AssignmentParams.Item("@param_FreeStockCheck") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' DiscountStockCheck is independent of DiscountStock. Each is marked dirty only when it is
	''' assigned itself.
	''' </summary>
	Public Property DiscountStockCheck() As Boolean
		Get
			If IsAffected = False Then
				Return m_DiscountStockCheck
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_DiscountStockCheck") Then
					Throw New Fennoren.ExpressionFoundException("DiscountStockCheck")
				Else
					m_DiscountStockCheck = value
					DirtyFields.Item("DiscountStockCheck") = "DiscountStockCheck"
					AssignmentParams.Item("@param_DiscountStockCheck") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' CostOfSales holds only what was loaded or assigned. It is not recalculated from Itemcost and
	''' Quantity.
	''' </summary>
	Public Property CostOfSales() As Double
		Get
			If IsAffected = False Then
				Return m_CostOfSales
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Double)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CostOfSales") Then
					Throw New Fennoren.ExpressionFoundException("CostOfSales")
				Else
					m_CostOfSales = value
					DirtyFields.Item("CostOfSales") = "CostOfSales"
					AssignmentParams.Item("@param_CostOfSales") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' CSTCode is the Int32 column that goes with nothing else in this class. Setting it leaves the
	''' Single CST as it was.
	''' </summary>
	Public Property CSTCode() As Int32
		Get
			If IsAffected = False Then
				Return m_CSTCode
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CSTCode") Then
					Throw New Fennoren.ExpressionFoundException("CSTCode")
				Else
					m_CSTCode = value
					DirtyFields.Item("CSTCode") = "CSTCode"
					AssignmentParams.Item("@param_CSTCode") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' GroupPLNumber follows the common pattern. A value of 0 still marks it dirty.
	''' </summary>
	Public Property GroupPLNumber() As Int32
		Get
			If IsAffected = False Then
				Return m_GroupPLNumber
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_GroupPLNumber") Then
					Throw New Fennoren.ExpressionFoundException("GroupPLNumber")
				Else
					m_GroupPLNumber = value
					DirtyFields.Item("GroupPLNumber") = "GroupPLNumber"
					AssignmentParams.Item("@param_GroupPLNumber") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' TempID can be assigned like any column. The class gives it no role in loading, locking or
	''' identity.
	''' </summary>
	Public Property TempID() As Int32
		Get
			If IsAffected = False Then
				Return m_TempID
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_TempID") Then
					Throw New Fennoren.ExpressionFoundException("TempID")
				Else
					m_TempID = value
					DirtyFields.Item("TempID") = "TempID"
					AssignmentParams.Item("@param_TempID") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property
	''' <summary>
	''' FreeGroupID4Printing is the last property, and it follows the same guard, expression check
	''' and queueing steps as all the others.
	''' </summary>
	Public Property FreeGroupID4Printing() As Int32
		Get
			If IsAffected = False Then
				Return m_FreeGroupID4Printing
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Get
		Set(ByVal value As Int32)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FreeGroupID4Printing") Then
					Throw New Fennoren.ExpressionFoundException("FreeGroupID4Printing")
				Else
					m_FreeGroupID4Printing = value
					DirtyFields.Item("FreeGroupID4Printing") = "FreeGroupID4Printing"
					AssignmentParams.Item("@param_FreeGroupID4Printing") = value
				End If
			Else
				Throw New NoCurrentProformaProductSaleInformationException
			End If
		End Set
	End Property

	''' <summary>
	''' Binds the record to a connection and an optional transaction. Unlike the other constructor,
	''' it passes no condition to the base. This class calls no loader here.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Visual Basic requires the call to MyBase.New to be the first statement of a constructor,
		' which is why Table can only be set after it.
		MyBase.New(Connection, Transaction)

		' Table is assigned only after MyBase.New returns, so while the base constructor runs,
		' Table does not yet hold this name. The same string appears in the missing-field message
		' built in SetFieldValuesToFieldMembers.
		Table = "ProformaProductSaleInformation"
	End Sub

	''' <summary>
	''' Passes the condition, connection, transaction and lock flag to the base constructor
	''' unchanged. IsLockRequired is False unless the caller asks for it.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' The arguments reach the base in the order they arrive. This class does not inspect
		' Condition, so whatever text the caller gives goes through unchecked.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)

		' Same ordering as the other constructor: the base constructor runs before Table is
		' assigned.
		Table = "ProformaProductSaleInformation"
	End Sub

	''' <summary>
	''' Copies one reader row into the members. The reader must already be positioned on a row,
	''' because this method never calls Read. On success it leaves the reader open for the caller to
	''' advance or close. Every column named below must be in the result set, even when the caller
	''' needs only some of them.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' Values go straight into the members and bypass the setters. Loading checks neither
		' IsAffected nor ExpressionParams, and adds nothing to DirtyFields or AssignmentParams. A
		' value assigned through a setter before loading stays queued in AssignmentParams, while
		' the getter now returns the row's value.
		Try
			' A NULL column skips the assignment, so the member keeps whatever it held before. On
			' a new object that is the type default. If the same object loads a second row, a NULL
			' in that row leaves the first row's value in place rather than clearing it.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
				' GetOrdinal throws IndexOutOfRangeException for a column that isn't in the result
				' set, and the first Catch turns that into a message naming the table. CType
				' follows the Visual Basic conversion rules. A column of another numeric type is
				' converted, and a fractional value going to Int32 is rounded to even, so 2.5
				' becomes 2 and 3.5 becomes 4. A value beyond the Int32 range raises
				' OverflowException.
				m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Int32)
			End If
			' Each block calls GetOrdinal twice for the same name, once for the NULL test and once
			' for GetValue. The spelling in both calls has to match the column name in the result
			' set.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Terminalnumber")) Then
				m_Terminalnumber = CType(Reader.GetValue(Reader.GetOrdinal("Terminalnumber")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Productcode")) Then
				' A text column holding "12" would convert to 12. Text such as "12a" raises
				' InvalidCastException, which the general Catch rethrows after closing the reader.
				m_Productcode = CType(Reader.GetValue(Reader.GetOrdinal("Productcode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Producttype")) Then
				m_Producttype = CType(Reader.GetValue(Reader.GetOrdinal("Producttype")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Schedulecode")) Then
				m_Schedulecode = CType(Reader.GetValue(Reader.GetOrdinal("Schedulecode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Productalternatecodes")) Then
				' If this column holds a non-string value, CType converts it to text, so a stored
				' number 42 arrives as "42".
				m_Productalternatecodes = CType(Reader.GetValue(Reader.GetOrdinal("Productalternatecodes")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then
				m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then
				' An empty string in the column is not NULL, so it replaces the member's earlier
				' value with "". A NULL would leave the earlier value in place.
				m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
				' ID is read the same way as every other Int32 column. A fractional value is
				' rounded, and nothing here rejects 0 or a negative number.
				m_ID = CType(Reader.GetValue(Reader.GetOrdinal("ID")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiondate")) Then
				' CType to Date takes a DateTime value directly. A text column is parsed as a
				' date, and text that is not a date raises InvalidCastException.
				m_Transactiondate = CType(Reader.GetValue(Reader.GetOrdinal("Transactiondate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				' A Decimal column is converted to the nearest Double, so a stored 0.1 becomes the
				' binary value closest to one tenth rather than exactly one tenth.
				m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Batchcode")) Then
				m_Batchcode = CType(Reader.GetValue(Reader.GetOrdinal("Batchcode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Batchdescription")) Then
				m_Batchdescription = CType(Reader.GetValue(Reader.GetOrdinal("Batchdescription")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Expirydate")) Then
				' Expirydate is converted the same way as Transactiondate. A NULL keeps the type
				' default or the previous row's date.
				m_Expirydate = CType(Reader.GetValue(Reader.GetOrdinal("Expirydate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Schemecode")) Then
				m_Schemecode = CType(Reader.GetValue(Reader.GetOrdinal("Schemecode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Freequantity")) Then
				' Freequantity is loaded independently of Quantity. A NULL here with a value in
				' Quantity leaves Freequantity at its earlier value.
				m_Freequantity = CType(Reader.GetValue(Reader.GetOrdinal("Freequantity")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductCode")) Then
				m_FreeProductCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeBatchCode")) Then
				m_FreeBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("FreeBatchCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Taxid")) Then
				m_Taxid = CType(Reader.GetValue(Reader.GetOrdinal("Taxid")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Discountamount")) Then
				m_Discountamount = CType(Reader.GetValue(Reader.GetOrdinal("Discountamount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Taxamount")) Then
				m_Taxamount = CType(Reader.GetValue(Reader.GetOrdinal("Taxamount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionamount")) Then
				m_Transactionamount = CType(Reader.GetValue(Reader.GetOrdinal("Transactionamount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Itemcost")) Then
				m_Itemcost = CType(Reader.GetValue(Reader.GetOrdinal("Itemcost")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Transactionvalidity")) Then
				' If this column came back as a Boolean, CType would turn True into -1 rather than
				' 1, following Visual Basic's Boolean-to-number rule.
				m_Transactionvalidity = CType(Reader.GetValue(Reader.GetOrdinal("Transactionvalidity")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Transactiontime")) Then
				m_Transactiontime = CType(Reader.GetValue(Reader.GetOrdinal("Transactiontime")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Adjustmenttype")) Then
				m_Adjustmenttype = CType(Reader.GetValue(Reader.GetOrdinal("Adjustmenttype")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
				m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRPTotal")) Then
				' MRPTotal is taken from the row as stored. The loader does not compare it with
				' MRP times Quantity.
				m_MRPTotal = CType(Reader.GetValue(Reader.GetOrdinal("MRPTotal")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Discounteligible")) Then
				' Discounteligible is converted to Int32 like the codes. A Boolean True from the
				' reader would arrive as -1.
				m_Discounteligible = CType(Reader.GetValue(Reader.GetOrdinal("Discounteligible")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
				m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Locationid")) Then
				m_Locationid = CType(Reader.GetValue(Reader.GetOrdinal("Locationid")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Purchaseunit")) Then
				m_Purchaseunit = CType(Reader.GetValue(Reader.GetOrdinal("Purchaseunit")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Saleunit")) Then
				m_Saleunit = CType(Reader.GetValue(Reader.GetOrdinal("Saleunit")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Dosageinfo")) Then
				m_Dosageinfo = CType(Reader.GetValue(Reader.GetOrdinal("Dosageinfo")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Wastage")) Then
				m_Wastage = CType(Reader.GetValue(Reader.GetOrdinal("Wastage")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Repackqty")) Then
				m_Repackqty = CType(Reader.GetValue(Reader.GetOrdinal("Repackqty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Cashdiscount")) Then
				' A Double column value is narrowed to Single here, and digits past about the
				' seventh are lost, as described for the member.
				m_Cashdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Cashdiscount")), Single)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Salestaxcode")) Then
				m_Salestaxcode = CType(Reader.GetValue(Reader.GetOrdinal("Salestaxcode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
				m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CST")) Then
				' Narrowed to Single like Cashdiscount, with the same loss of precision.
				m_CST = CType(Reader.GetValue(Reader.GetOrdinal("CST")), Single)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Username")) Then
				m_Username = CType(Reader.GetValue(Reader.GetOrdinal("Username")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargebeforetax")) Then
				m_Surchargebeforetax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargebeforetax")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Surchargeaftertax")) Then
				m_Surchargeaftertax = CType(Reader.GetValue(Reader.GetOrdinal("Surchargeaftertax")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rstamt")) Then
				m_Rstamt = CType(Reader.GetValue(Reader.GetOrdinal("Rstamt")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TaxonMRP")) Then
				m_TaxonMRP = CType(Reader.GetValue(Reader.GetOrdinal("TaxonMRP")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Tngstamount")) Then
				m_Tngstamount = CType(Reader.GetValue(Reader.GetOrdinal("Tngstamount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SconST")) Then
				m_SconST = CType(Reader.GetValue(Reader.GetOrdinal("SconST")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PriceLevel")) Then
				m_PriceLevel = CType(Reader.GetValue(Reader.GetOrdinal("PriceLevel")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Billpromotioncode")) Then
				m_Billpromotioncode = CType(Reader.GetValue(Reader.GetOrdinal("Billpromotioncode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Otherdiscount")) Then
				m_Otherdiscount = CType(Reader.GetValue(Reader.GetOrdinal("Otherdiscount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Lastadjustmentdate")) Then
				m_Lastadjustmentdate = CType(Reader.GetValue(Reader.GetOrdinal("Lastadjustmentdate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxInclusive")) Then
				' Converting to Boolean maps a numeric column value of 0 to False and any other
				' number to True.
				m_IsTaxInclusive = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxInclusive")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsTaxBeforeDiscount")) Then
				' A text value of "True" or "False" also converts. Other text that is not a number
				' raises InvalidCastException and reaches the general Catch.
				m_IsTaxBeforeDiscount = CType(Reader.GetValue(Reader.GetOrdinal("IsTaxBeforeDiscount")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ConversionFactor")) Then
				m_ConversionFactor = CType(Reader.GetValue(Reader.GetOrdinal("ConversionFactor")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("StockNotAffected")) Then
				' Loading StockNotAffected writes only its member, like every other block, with no
				' effect on IsAffected.
				m_StockNotAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockNotAffected")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentMode")) Then
				m_AdjustmentMode = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentMode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
				m_ReferenceNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
				m_ReferenceDate = CType(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsStatisticsUpdated")) Then
				' IsStatisticsUpdated converts like the other flags: a numeric 0 becomes False,
				' and any other number becomes True.
				m_IsStatisticsUpdated = CType(Reader.GetValue(Reader.GetOrdinal("IsStatisticsUpdated")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BulkRate")) Then
				m_BulkRate = CType(Reader.GetValue(Reader.GetOrdinal("BulkRate")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BulkQuantity")) Then
				m_BulkQuantity = CType(Reader.GetValue(Reader.GetOrdinal("BulkQuantity")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
				m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RetailerPrice")) Then
				m_RetailerPrice = CType(Reader.GetValue(Reader.GetOrdinal("RetailerPrice")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UnitRate")) Then
				m_UnitRate = CType(Reader.GetValue(Reader.GetOrdinal("UnitRate")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturingDate")) Then
				m_ManufacturingDate = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturingDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeProductGroupID")) Then
				m_FreeProductGroupID = CType(Reader.GetValue(Reader.GetOrdinal("FreeProductGroupID")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeTag")) Then
				' FreeTag converts to Int32 like the other codes, so a stored 1.5 is rounded to
				' even and becomes 2.
				m_FreeTag = CType(Reader.GetValue(Reader.GetOrdinal("FreeTag")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeVatAmount")) Then
				m_FreeVatAmount = CType(Reader.GetValue(Reader.GetOrdinal("FreeVatAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
				m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercentage")) Then
				m_DiscountPercentage = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercentage")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MarginPercentage")) Then
				m_MarginPercentage = CType(Reader.GetValue(Reader.GetOrdinal("MarginPercentage")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExciseDuty")) Then
				m_ExciseDuty = CType(Reader.GetValue(Reader.GetOrdinal("ExciseDuty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
				m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
				m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LooseQuantity")) Then
				m_LooseQuantity = CType(Reader.GetValue(Reader.GetOrdinal("LooseQuantity")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStock")) Then
				m_DiscountStock = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStock")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentId")) Then
				' A stored value outside 0 to 255 raises OverflowException here. The second Catch
				' then closes the reader and throws it again.
				m_AdjustmentId = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentId")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReworkedSalePrice")) Then
				m_ReworkedSalePrice = CType(Reader.GetValue(Reader.GetOrdinal("ReworkedSalePrice")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsDiscountAmount")) Then
				m_IsDiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("IsDiscountAmount")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PickListNumber")) Then
				m_PickListNumber = CType(Reader.GetValue(Reader.GetOrdinal("PickListNumber")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RackCode")) Then
				m_RackCode = CType(Reader.GetValue(Reader.GetOrdinal("RackCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PickListDate")) Then
				' PickListDate loads like the other dates. Its value does not affect
				' PickListNumber.
				m_PickListDate = CType(Reader.GetValue(Reader.GetOrdinal("PickListDate")), Date)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeStockCheck")) Then
				m_FreeStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("FreeStockCheck")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountStockCheck")) Then
				m_DiscountStockCheck = CType(Reader.GetValue(Reader.GetOrdinal("DiscountStockCheck")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CostOfSales")) Then
				m_CostOfSales = CType(Reader.GetValue(Reader.GetOrdinal("CostOfSales")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CSTCode")) Then
				m_CSTCode = CType(Reader.GetValue(Reader.GetOrdinal("CSTCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("GroupPLNumber")) Then
				m_GroupPLNumber = CType(Reader.GetValue(Reader.GetOrdinal("GroupPLNumber")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TempID")) Then
				' TempID is loaded from the row like any column. A NULL leaves whatever value the
				' object held before.
				m_TempID = CType(Reader.GetValue(Reader.GetOrdinal("TempID")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeGroupID4Printing")) Then
				' This is the last column read. When the load reaches it without error, every
				' member has been refreshed from this row or kept its earlier value because of a
				' NULL.
				m_FreeGroupID4Printing = CType(Reader.GetValue(Reader.GetOrdinal("FreeGroupID4Printing")), Int32)
			End If
		Catch ex As IndexOutOfRangeException
			' This Catch has to stay above the general one. IndexOutOfRangeException derives from
			' Exception, so in the other order the general Catch would take it first. The reader
			' is closed before throwing, so after a failed load the caller can't read further rows
			' from it. Members loaded before the failing column keep their new values, and the
			' ones after it keep their old values.
			Reader.Close()
			' The text combines the provider's exception message with Table, in the form "The
			' Field <message> does not exist in table ProformaProductSaleInformation". The caught
			' exception is not passed on as InnerException.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
		Catch ex As Exception
			' Any other failure, such as an InvalidCastException or OverflowException from CType,
			' also closes the reader first. The same exception object is then thrown again.
			Reader.Close()
			' Rethrowing with Throw ex rather than a bare Throw starts the stack trace at this
			' line. The trace then no longer shows which statement inside the Try failed.
			Throw ex
		End Try
	End Sub

End Class
