' Maps one CustomerAdjDetail row onto typed properties over GenericWrapper.
' SetFieldValuesToFieldMembers loads a row by copying each non-NULL column from an open
' IDataReader into the private field of the same name, and it marks nothing as changed. Writes go
' through the property setters. A setter refuses to run when IsAffected is true, or when
' ExpressionParams already holds "@param_" plus that column name. Otherwise it stores the value,
' records the column name in DirtyFields and puts the value into AssignmentParams under that
' parameter name. DirtyFields, AssignmentParams, ExpressionParams and IsAffected are the state
' shared with GenericWrapper, and the constructors only fix Table.
Imports System

Imports System.Data

Imports System.Data.OleDb

Imports Fennoren

Imports Fennoren.Win.ShopaidExceptions



''' <summary>
''' MustInherit with only Protected constructors, so only a subclass can create an instance. The
''' private fields below are all numbers, Dates or Strings, so each of them can take part in
''' serialization.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCustomerAdjDetail
	Inherits GenericWrapper

	''' <summary>
	''' Each m_ field backs the property of the same name and is filled from the column of the same
	''' name. Until a load or a set reaches it, a field keeps its type default: 0 for numbers,
	''' Nothing for Strings and midnight of 1/1/0001 for Dates. A NULL column leaves that default,
	''' or any earlier value, in place.
	''' </summary>
	Private m_SeriesTransId As Integer
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_AdjustmentNumber As Integer
	Private m_AdjustmentDate As Date
	''' <summary>
	''' A Date like m_AdjustmentDate; the loader and the setter copy the whole value, so any date
	''' part held in the column is kept as well.
	''' </summary>
	Private m_AdjustmentTime As Date
	Private m_ProductCode As Integer
	Private m_BatchCode As Integer
	Private m_BatchDescription As String
	Private m_ExpiryDate As Date
	Private m_Quantity As Double
	Private m_FreeQty As Double
	Private m_AcceptedQuantity As Double
	Private m_AcceptedFreeQty As Double
	Private m_RejectedQuantity As Double
	Private m_RejectedFreeQty As Double
	Private m_Rate As Double
	Private m_DiscPer As Double
	Private m_DiscAmount As Double
	Private m_OverAllDiscount As Double
	Private m_OverallDiscValue As Double
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_MRP As Double
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	Private m_PurchaseTaxCode As Integer
	Private m_CustomerCode As Integer
	''' <summary>
	''' This Byte field and m_RateMode hold only 0 to 255. A column value outside that range makes
	''' the load fail with an overflow, which the general handler in SetFieldValuesToFieldMembers
	''' catches.
	''' </summary>
	Private m_BatchType As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_ReferenceNumber As String
	''' <summary>
	''' Kept as a String rather than a Date, so nothing here parses it; a Date column would be
	''' turned into text by VB's conversion rules on load.
	''' </summary>
	Private m_ReferenceDate As String
	Private m_TerminalNumber As Integer
	Private m_ExpiryBatchCode As Integer
	''' <summary>
	''' Loaded and set like every other field; nothing in this class treats it as a key or keeps it
	''' from changing.
	''' </summary>
	Private m_Id As Integer
	Private m_SalesManCode As Integer
	Private m_Remarks As String
	Private m_SalesTaxCode As Integer
	Private m_PurchasePrice As Double

	Public Property SeriesTransId() As Integer
		Get
			' IsAffected is tested on every read, so once it becomes true the stored value can no
			' longer be reached through the property, even though the field still holds it.
			If Not IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' Tested before anything is written, so a refused set leaves the field,
				' DirtyFields and AssignmentParams exactly as they were.
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
					Throw New ExpressionFoundException("SeriesTransId")
				Else
					' Example: setting 12 stores 12 here, puts "SeriesTransId" under the key
					' "SeriesTransId" in DirtyFields and puts 12 under "@param_SeriesTransId" in
					' AssignmentParams. Setting 15 afterwards writes 15 under the same keys.
					m_SeriesTransId = Value
					' The column name is both key and value, so however often the property is set,
					' its key in DirtyFields stays the same.
					DirtyFields.Item("SeriesTransId") = "SeriesTransId"
					' This parameter name must match the one tested in ExpressionParams above;
					' both are "@param_" followed by the column name.
					AssignmentParams.Item("@param_SeriesTransId") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' A String setter accepts Nothing or an empty string and passes it to AssignmentParams
	''' unchanged; no trimming or length check is made here.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields.Item("SeriesName") = "SeriesName"
					AssignmentParams.Item("@param_SeriesName") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' When the TransNo column is NULL on load, m_TransNo keeps what it held, which is Nothing on a
	''' new object.
	''' </summary>
	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = Value
					DirtyFields.Item("TransNo") = "TransNo"
					AssignmentParams.Item("@param_TransNo") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' On load the column value is converted with VB rules. A fractional value would be rounded
	''' half to even, so 2.5 becomes 2 and 3.5 becomes 4.
	''' </summary>
	Public Property AdjustmentNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_AdjustmentNumber
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AdjustmentNumber") Then
					Throw New ExpressionFoundException("AdjustmentNumber")
				Else
					m_AdjustmentNumber = Value
					DirtyFields.Item("AdjustmentNumber") = "AdjustmentNumber"
					AssignmentParams.Item("@param_AdjustmentNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Returns the stored Date as is. A NULL column leaves 1/1/0001 on a new object, so this
	''' property alone cannot tell NULL apart from that default.
	''' </summary>
	Public Property AdjustmentDate() As Date
		Get
			If Not IsAffected Then
				Return m_AdjustmentDate
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AdjustmentDate") Then
					Throw New ExpressionFoundException("AdjustmentDate")
				Else
					m_AdjustmentDate = Value
					DirtyFields.Item("AdjustmentDate") = "AdjustmentDate"
					AssignmentParams.Item("@param_AdjustmentDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Set and stored separately from AdjustmentDate; nothing here combines the two or keeps them
	''' in step.
	''' </summary>
	Public Property AdjustmentTime() As Date
		Get
			If Not IsAffected Then
				Return m_AdjustmentTime
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AdjustmentTime") Then
					Throw New ExpressionFoundException("AdjustmentTime")
				Else
					m_AdjustmentTime = Value
					DirtyFields.Item("AdjustmentTime") = "AdjustmentTime"
					AssignmentParams.Item("@param_AdjustmentTime") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Only the code is recorded; no lookup or check against any product happens in this class.
	''' </summary>
	Public Property ProductCode() As Integer
		Get
			If Not IsAffected Then
				Return m_ProductCode
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ProductCode") Then
					Throw New ExpressionFoundException("ProductCode")
				Else
					m_ProductCode = Value
					DirtyFields.Item("ProductCode") = "ProductCode"
					AssignmentParams.Item("@param_ProductCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Separate from ExpiryBatchCode and BatchDescription; changing one leaves the others as they
	''' were.
	''' </summary>
	Public Property BatchCode() As Integer
		Get
			If Not IsAffected Then
				Return m_BatchCode
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchCode") Then
					Throw New ExpressionFoundException("BatchCode")
				Else
					m_BatchCode = Value
					DirtyFields.Item("BatchCode") = "BatchCode"
					AssignmentParams.Item("@param_BatchCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Stored text only; it is not derived from BatchCode here.
	''' </summary>
	Public Property BatchDescription() As String
		Get
			If Not IsAffected Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchDescription") Then
					Throw New ExpressionFoundException("BatchDescription")
				Else
					m_BatchDescription = Value
					DirtyFields.Item("BatchDescription") = "BatchDescription"
					AssignmentParams.Item("@param_BatchDescription") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Not compared with AdjustmentDate or any other date, so an expiry earlier than the adjustment
	''' is stored as given.
	''' </summary>
	Public Property ExpiryDate() As Date
		Get
			If Not IsAffected Then
				Return m_ExpiryDate
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ExpiryDate") Then
					Throw New ExpressionFoundException("ExpiryDate")
				Else
					m_ExpiryDate = Value
					DirtyFields.Item("ExpiryDate") = "ExpiryDate"
					AssignmentParams.Item("@param_ExpiryDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Quantities are Doubles, so fractional and negative values pass through without a check.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If Not IsAffected Then
				Return m_Quantity
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Quantity") Then
					Throw New ExpressionFoundException("Quantity")
				Else
					m_Quantity = Value
					DirtyFields.Item("Quantity") = "Quantity"
					AssignmentParams.Item("@param_Quantity") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Kept apart from Quantity; no sum of the two is stored or computed.
	''' </summary>
	Public Property FreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_FreeQty
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FreeQty") Then
					Throw New ExpressionFoundException("FreeQty")
				Else
					m_FreeQty = Value
					DirtyFields.Item("FreeQty") = "FreeQty"
					AssignmentParams.Item("@param_FreeQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Nothing here requires accepted plus rejected to equal Quantity. For example, Quantity 10
	''' with AcceptedQuantity 6 and RejectedQuantity 3 is stored without complaint.
	''' </summary>
	Public Property AcceptedQuantity() As Double
		Get
			If Not IsAffected Then
				Return m_AcceptedQuantity
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AcceptedQuantity") Then
					Throw New ExpressionFoundException("AcceptedQuantity")
				Else
					m_AcceptedQuantity = Value
					DirtyFields.Item("AcceptedQuantity") = "AcceptedQuantity"
					AssignmentParams.Item("@param_AcceptedQuantity") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Paired in name with FreeQty, but set and stored on its own.
	''' </summary>
	Public Property AcceptedFreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_AcceptedFreeQty
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_AcceptedFreeQty") Then
					Throw New ExpressionFoundException("AcceptedFreeQty")
				Else
					m_AcceptedFreeQty = Value
					DirtyFields.Item("AcceptedFreeQty") = "AcceptedFreeQty"
					AssignmentParams.Item("@param_AcceptedFreeQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property RejectedQuantity() As Double
		Get
			If Not IsAffected Then
				Return m_RejectedQuantity
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RejectedQuantity") Then
					Throw New ExpressionFoundException("RejectedQuantity")
				Else
					m_RejectedQuantity = Value
					DirtyFields.Item("RejectedQuantity") = "RejectedQuantity"
					AssignmentParams.Item("@param_RejectedQuantity") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property RejectedFreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_RejectedFreeQty
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RejectedFreeQty") Then
					Throw New ExpressionFoundException("RejectedFreeQty")
				Else
					m_RejectedFreeQty = Value
					DirtyFields.Item("RejectedFreeQty") = "RejectedFreeQty"
					AssignmentParams.Item("@param_RejectedFreeQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Rate and the discount and amount properties after it are independent stores. The class
	''' computes none of them from the others, so a caller must set each value it wants recorded.
	''' </summary>
	Public Property Rate() As Double
		Get
			If Not IsAffected Then
				Return m_Rate
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Rate") Then
					Throw New ExpressionFoundException("Rate")
				Else
					m_Rate = Value
					DirtyFields.Item("Rate") = "Rate"
					AssignmentParams.Item("@param_Rate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Stored as given; a value of 10 is not turned into DiscAmount or any other amount here.
	''' </summary>
	Public Property DiscPer() As Double
		Get
			If Not IsAffected Then
				Return m_DiscPer
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DiscPer") Then
					Throw New ExpressionFoundException("DiscPer")
				Else
					m_DiscPer = Value
					DirtyFields.Item("DiscPer") = "DiscPer"
					AssignmentParams.Item("@param_DiscPer") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property DiscAmount() As Double
		Get
			If Not IsAffected Then
				Return m_DiscAmount
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DiscAmount") Then
					Throw New ExpressionFoundException("DiscAmount")
				Else
					m_DiscAmount = Value
					DirtyFields.Item("DiscAmount") = "DiscAmount"
					AssignmentParams.Item("@param_DiscAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Separate from OverallDiscValue below, with its own field, DirtyFields key and parameter
	''' name, and its key strings keep the capital A.
	''' </summary>
	Public Property OverAllDiscount() As Double
		Get
			If Not IsAffected Then
				Return m_OverAllDiscount
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OverAllDiscount") Then
					Throw New ExpressionFoundException("OverAllDiscount")
				Else
					m_OverAllDiscount = Value
					DirtyFields.Item("OverAllDiscount") = "OverAllDiscount"
					AssignmentParams.Item("@param_OverAllDiscount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property OverallDiscValue() As Double
		Get
			If Not IsAffected Then
				Return m_OverallDiscValue
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_OverallDiscValue") Then
					Throw New ExpressionFoundException("OverallDiscValue")
				Else
					m_OverallDiscValue = Value
					DirtyFields.Item("OverallDiscValue") = "OverallDiscValue"
					AssignmentParams.Item("@param_OverallDiscValue") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Not worked out from Rate, Quantity or the discounts; it holds whatever was loaded or set.
	''' </summary>
	Public Property GrossAmount() As Double
		Get
			If Not IsAffected Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_GrossAmount") Then
					Throw New ExpressionFoundException("GrossAmount")
				Else
					m_GrossAmount = Value
					DirtyFields.Item("GrossAmount") = "GrossAmount"
					AssignmentParams.Item("@param_GrossAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property VatAmount() As Double
		Get
			If Not IsAffected Then
				Return m_VatAmount
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_VatAmount") Then
					Throw New ExpressionFoundException("VatAmount")
				Else
					m_VatAmount = Value
					DirtyFields.Item("VatAmount") = "VatAmount"
					AssignmentParams.Item("@param_VatAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Not checked against GrossAmount or VatAmount, so a total that does not add up is kept as
	''' given.
	''' </summary>
	Public Property TotalAmount() As Double
		Get
			If Not IsAffected Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TotalAmount") Then
					Throw New ExpressionFoundException("TotalAmount")
				Else
					m_TotalAmount = Value
					DirtyFields.Item("TotalAmount") = "TotalAmount"
					AssignmentParams.Item("@param_TotalAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property MRP() As Double
		Get
			If Not IsAffected Then
				Return m_MRP
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_MRP") Then
					Throw New ExpressionFoundException("MRP")
				Else
					m_MRP = Value
					DirtyFields.Item("MRP") = "MRP"
					AssignmentParams.Item("@param_MRP") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property SalePrice() As Double
		Get
			If Not IsAffected Then
				Return m_SalePrice
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalePrice") Then
					Throw New ExpressionFoundException("SalePrice")
				Else
					m_SalePrice = Value
					DirtyFields.Item("SalePrice") = "SalePrice"
					AssignmentParams.Item("@param_SalePrice") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property SaleUnit() As Double
		Get
			If Not IsAffected Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SaleUnit") Then
					Throw New ExpressionFoundException("SaleUnit")
				Else
					m_SaleUnit = Value
					DirtyFields.Item("SaleUnit") = "SaleUnit"
					AssignmentParams.Item("@param_SaleUnit") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Separate from SalesTaxCode; each has its own column and parameter.
	''' </summary>
	Public Property PurchaseTaxCode() As Integer
		Get
			If Not IsAffected Then
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PurchaseTaxCode") Then
					Throw New ExpressionFoundException("PurchaseTaxCode")
				Else
					m_PurchaseTaxCode = Value
					DirtyFields.Item("PurchaseTaxCode") = "PurchaseTaxCode"
					AssignmentParams.Item("@param_PurchaseTaxCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property CustomerCode() As Integer
		Get
			If Not IsAffected Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then
					Throw New ExpressionFoundException("CustomerCode")
				Else
					m_CustomerCode = Value
					DirtyFields.Item("CustomerCode") = "CustomerCode"
					AssignmentParams.Item("@param_CustomerCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' The setter takes a Byte, so a caller passing a larger number fails on the conversion at the
	''' call, before this code runs.
	''' </summary>
	Public Property BatchType() As Byte
		Get
			If Not IsAffected Then
				Return m_BatchType
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_BatchType") Then
					Throw New ExpressionFoundException("BatchType")
				Else
					m_BatchType = Value
					DirtyFields.Item("BatchType") = "BatchType"
					AssignmentParams.Item("@param_BatchType") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property RateMode() As Byte
		Get
			If Not IsAffected Then
				Return m_RateMode
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_RateMode") Then
					Throw New ExpressionFoundException("RateMode")
				Else
					m_RateMode = Value
					DirtyFields.Item("RateMode") = "RateMode"
					AssignmentParams.Item("@param_RateMode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' A Double like the discount percentages; no range such as 0 to 100 is enforced.
	''' </summary>
	Public Property LessPercentage() As Double
		Get
			If Not IsAffected Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_LessPercentage") Then
					Throw New ExpressionFoundException("LessPercentage")
				Else
					m_LessPercentage = Value
					DirtyFields.Item("LessPercentage") = "LessPercentage"
					AssignmentParams.Item("@param_LessPercentage") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property ReferenceNumber() As String
		Get
			If Not IsAffected Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
					Throw New ExpressionFoundException("ReferenceNumber")
				Else
					m_ReferenceNumber = Value
					DirtyFields.Item("ReferenceNumber") = "ReferenceNumber"
					AssignmentParams.Item("@param_ReferenceNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Text in and text out. A string that is not a valid date is accepted, because nothing parses
	''' it.
	''' </summary>
	Public Property ReferenceDate() As String
		Get
			If Not IsAffected Then
				Return m_ReferenceDate
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
					Throw New ExpressionFoundException("ReferenceDate")
				Else
					m_ReferenceDate = Value
					DirtyFields.Item("ReferenceDate") = "ReferenceDate"
					AssignmentParams.Item("@param_ReferenceDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Set and loaded like the other Integer properties, with no range check.
	''' </summary>
	Public Property TerminalNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
					Throw New ExpressionFoundException("TerminalNumber")
				Else
					m_TerminalNumber = Value
					DirtyFields.Item("TerminalNumber") = "TerminalNumber"
					AssignmentParams.Item("@param_TerminalNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property ExpiryBatchCode() As Integer
		Get
			If Not IsAffected Then
				Return m_ExpiryBatchCode
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ExpiryBatchCode") Then
					Throw New ExpressionFoundException("ExpiryBatchCode")
				Else
					m_ExpiryBatchCode = Value
					DirtyFields.Item("ExpiryBatchCode") = "ExpiryBatchCode"
					AssignmentParams.Item("@param_ExpiryBatchCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Can be set like any other property. The ExpressionParams guard and the IsAffected check are
	''' its only limits.
	''' </summary>
	Public Property Id() As Integer
		Get
			If Not IsAffected Then
				Return m_Id
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Id") Then
					Throw New ExpressionFoundException("Id")
				Else
					m_Id = Value
					DirtyFields.Item("Id") = "Id"
					AssignmentParams.Item("@param_Id") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property SalesManCode() As Integer
		Get
			If Not IsAffected Then
				Return m_SalesManCode
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalesManCode") Then
					Throw New ExpressionFoundException("SalesManCode")
				Else
					m_SalesManCode = Value
					DirtyFields.Item("SalesManCode") = "SalesManCode"
					AssignmentParams.Item("@param_SalesManCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Free text; Nothing and long strings both pass through unchanged.
	''' </summary>
	Public Property Remarks() As String
		Get
			If Not IsAffected Then
				Return m_Remarks
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Remarks") Then
					Throw New ExpressionFoundException("Remarks")
				Else
					m_Remarks = Value
					DirtyFields.Item("Remarks") = "Remarks"
					AssignmentParams.Item("@param_Remarks") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	Public Property SalesTaxCode() As Integer
		Get
			If Not IsAffected Then
				Return m_SalesTaxCode
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SalesTaxCode") Then
					Throw New ExpressionFoundException("SalesTaxCode")
				Else
					m_SalesTaxCode = Value
					DirtyFields.Item("SalesTaxCode") = "SalesTaxCode"
					AssignmentParams.Item("@param_SalesTaxCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' This is the last column read by SetFieldValuesToFieldMembers, so it is the field most likely
	''' to keep an old value when an earlier column is missing.
	''' </summary>
	Public Property PurchasePrice() As Double
		Get
			If Not IsAffected Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_PurchasePrice") Then
					Throw New ExpressionFoundException("PurchasePrice")
				Else
					m_PurchasePrice = Value
					DirtyFields.Item("PurchasePrice") = "PurchasePrice"
					AssignmentParams.Item("@param_PurchasePrice") = Value
				End If
			Else
				Throw New NoCurrentCustomerAdjDetailException()
			End If
		End Set
	End Property

	''' <summary>
	''' Builds the wrapper on the given connection and optional transaction. This constructor reads
	''' no row itself, so the fields keep their defaults until a load or a set.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' In this file Table is read only by the missing-column message below; it is assigned
		' after MyBase.New returns.
		Table = "CustomerAdjDetail"
	End Sub

	''' <summary>
	''' Passes Condition, the transaction and IsLockRequired straight to GenericWrapper, which
	''' decides what they select or lock.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "CustomerAdjDetail"
	End Sub

	''' <summary>
	''' Copies the current row of Reader into the fields by column name, skipping NULLs. The Object
	''' from GetValue is converted to each field's type by VB's implicit conversion. It does not
	''' check IsAffected or ExpressionParams and does not touch DirtyFields or AssignmentParams, so
	''' a load never shows up as a pending change. Reader must already be on a row; this method
	''' neither advances it nor closes it when it succeeds.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' GetOrdinal is called twice for each column, once for the NULL test and once for the
			' read. A missing column fails at the first call, before anything is assigned for it.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				m_SeriesTransId = Reader.GetValue(Reader.GetOrdinal("SeriesTransId"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = Reader.GetValue(Reader.GetOrdinal("TransNo"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentNumber")) Then
				m_AdjustmentNumber = Reader.GetValue(Reader.GetOrdinal("AdjustmentNumber"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentDate")) Then
				' A NULL date is skipped rather than cleared, so reloading into an object that
				' already holds a date keeps the older date for that column.
				m_AdjustmentDate = Reader.GetValue(Reader.GetOrdinal("AdjustmentDate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then
				m_AdjustmentTime = Reader.GetValue(Reader.GetOrdinal("AdjustmentTime"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				m_ProductCode = Reader.GetValue(Reader.GetOrdinal("ProductCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = Reader.GetValue(Reader.GetOrdinal("BatchCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = Reader.GetValue(Reader.GetOrdinal("BatchDescription"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
				m_ExpiryDate = Reader.GetValue(Reader.GetOrdinal("ExpiryDate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				' Numeric columns of other types, such as Decimal or Integer, are widened or
				' converted to Double here.
				m_Quantity = Reader.GetValue(Reader.GetOrdinal("Quantity"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = Reader.GetValue(Reader.GetOrdinal("FreeQty"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQuantity")) Then
				m_AcceptedQuantity = Reader.GetValue(Reader.GetOrdinal("AcceptedQuantity"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedFreeQty")) Then
				m_AcceptedFreeQty = Reader.GetValue(Reader.GetOrdinal("AcceptedFreeQty"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQuantity")) Then
				m_RejectedQuantity = Reader.GetValue(Reader.GetOrdinal("RejectedQuantity"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedFreeQty")) Then
				m_RejectedFreeQty = Reader.GetValue(Reader.GetOrdinal("RejectedFreeQty"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
				m_Rate = Reader.GetValue(Reader.GetOrdinal("Rate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
				m_DiscPer = Reader.GetValue(Reader.GetOrdinal("DiscPer"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then
				m_DiscAmount = Reader.GetValue(Reader.GetOrdinal("DiscAmount"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllDiscount")) Then
				m_OverAllDiscount = Reader.GetValue(Reader.GetOrdinal("OverAllDiscount"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then
				m_OverallDiscValue = Reader.GetValue(Reader.GetOrdinal("OverallDiscValue"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
				m_GrossAmount = Reader.GetValue(Reader.GetOrdinal("GrossAmount"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
				m_VatAmount = Reader.GetValue(Reader.GetOrdinal("VatAmount"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
				m_TotalAmount = Reader.GetValue(Reader.GetOrdinal("TotalAmount"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				m_MRP = Reader.GetValue(Reader.GetOrdinal("MRP"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
				m_SalePrice = Reader.GetValue(Reader.GetOrdinal("SalePrice"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
				m_SaleUnit = Reader.GetValue(Reader.GetOrdinal("SaleUnit"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
				m_PurchaseTaxCode = Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				m_CustomerCode = Reader.GetValue(Reader.GetOrdinal("CustomerCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then
				' Example: a BatchType column holding 300 cannot fit in a Byte, so the conversion
				' throws OverflowException, and the general Catch below handles it.
				m_BatchType = Reader.GetValue(Reader.GetOrdinal("BatchType"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
				m_RateMode = Reader.GetValue(Reader.GetOrdinal("RateMode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
				m_LessPercentage = Reader.GetValue(Reader.GetOrdinal("LessPercentage"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
				m_ReferenceNumber = Reader.GetValue(Reader.GetOrdinal("ReferenceNumber"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
				' A Date column here becomes text through VB's conversion rules; a text column is
				' copied as is.
				m_ReferenceDate = Reader.GetValue(Reader.GetOrdinal("ReferenceDate"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
				m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryBatchCode")) Then
				m_ExpiryBatchCode = Reader.GetValue(Reader.GetOrdinal("ExpiryBatchCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
				' Read in the same way as the other Integer columns; an existing m_Id survives a
				' NULL Id column.
				m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
				m_SalesManCode = Reader.GetValue(Reader.GetOrdinal("SalesManCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
				m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
				m_SalesTaxCode = Reader.GetValue(Reader.GetOrdinal("SalesTaxCode"))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
				' If every column is present and convertible, the method ends here with Reader
				' still open for the caller.
				m_PurchasePrice = Reader.GetValue(Reader.GetOrdinal("PurchasePrice"))
			End If
		Catch ex As IndexOutOfRangeException
			' Columns are read in the order above, so a missing column leaves earlier fields
			' updated and later ones untouched. For example, a missing Rate column keeps the new
			' SeriesTransId to RejectedFreeQty values but the old Rate to PurchasePrice ones.
			' Reader is closed first, so the caller cannot go on reading it after the failure.
			Reader.Close()
			' The exception's message is placed between "The Field " and " does not exist in table
			' ", and Table, which the constructors set to CustomerAdjDetail, follows it.
			Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
		Catch ex As System.Exception
			' Any other failure, such as a value that cannot be converted to the field's type,
			' also closes the reader before the same exception object is thrown on.
			Reader.Close()
			Throw ex
		End Try
	End Sub

End Class
