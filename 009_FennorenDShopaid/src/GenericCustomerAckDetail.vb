'''<Summary>The data object class for table CustomerAckDetail</Summary>
<System.Serializable()> _
Public MustInherit Class GenericCustomerAckDetail
	Inherits GenericWrapper

	''' <summary>
	''' Backing fields, one per column of CustomerAckDetail. Each is filled by
	''' SetFieldValuesToFieldMembers and otherwise changed only through its property setter. A
	''' column that loads as DBNull leaves its field untouched, so a new object shows the type
	''' default: 0, Nothing for String, False for Boolean, or the DateTime default value.
	''' </summary>
	Private m_CustomerCode As Int32
	Private m_SeriesTransId As Int32
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_AckNumber As Int32
	''' <summary>
	''' AckDate and AckTime are kept as two independent DateTime values. Nothing in this class
	''' combines them or keeps them consistent.
	''' </summary>
	Private m_AckDate As DateTime
	Private m_AckTime As DateTime
	Private m_ProductCode As Int32
	Private m_BatchCode As Int32
	Private m_BatchDescription As String
	Private m_ExpiryDate As DateTime
	Private m_Quantity As Double
	Private m_FreeQty As Double
	Private m_Rate As Double
	Private m_DiscPer As Double
	Private m_DiscAmount As Double
	Private m_OverAllDiscount As Double
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_MRP As Double
	Private m_SalePrice As Double
	Private m_SaleUnit As Double
	Private m_PurchaseTaxCode As Int32
	Private m_OverallDiscValue As Double
	''' <summary>
	''' BatchType and RateMode are Byte, so only 0 through 255 can be stored. Larger values fail
	''' both at assignment and when loaded from the reader.
	''' </summary>
	Private m_BatchType As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_AcceptedQty As Double
	Private m_RejectedQty As Double
	Private m_TerminalNumber As Int32
	Private m_Remarks As String
	Private m_PurchasePrice As Double
	Private m_SalesTaxCode As Int32
	Private m_SupplierCode As String
	Private m_FSF As Double
	Private m_ItemCost As Double
	Private m_PurchaseUnit As Double
	''' <summary>
	''' Boolean field; it reads as False until a non-null column value is loaded or the property is
	''' set.
	''' </summary>
	Private m_StockAffected As Boolean
	Private m_ExpiryBatchCode As Int32
	Private m_IssuedQty As Double
	''' <summary>
	''' Id is an ordinary column field here. Its setter marks it dirty like any other, and nothing
	''' in this class treats it as read-only.
	''' </summary>
	Private m_Id As Int32


	Public Property CustomerCode() As Int32
		Get
			' A True IsAffected blocks reads as well as writes, so no property on the object can
			' be used until IsAffected is False again.
			If Not IsAffected Then
				Return m_CustomerCode
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			If Not IsAffected Then
				' This check runs before any state changes, so a rejected assignment leaves the
				' field, DirtyFields and AssignmentParams exactly as they were. The key text
				' "@param_CustomerCode" must match the one written into AssignmentParams below, or
				' the guard will never trigger.
				If ExpressionParams.ContainsKey( "@param_CustomerCode" ) Then
					Throw New ExpressionFoundException( "CustomerCode" )
				Else
					' The three writes go together. For example, setting CustomerCode to 42 leaves
					' m_CustomerCode as 42, DirtyFields("CustomerCode") as "CustomerCode", and
					' AssignmentParams("@param_CustomerCode") as 42. Setting it again to 7 writes
					' the same two keys again with 7. If a column is renamed, the names used here
					' and in SetFieldValuesToFieldMembers must change together.
					m_CustomerCode = Value
					DirtyFields( "CustomerCode" ) = "CustomerCode"
					AssignmentParams( "@param_CustomerCode" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property SeriesTransId() As Int32
		Get
			If Not IsAffected Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_SeriesTransId" ) Then
					Throw New ExpressionFoundException( "SeriesTransId" )
				Else
					m_SeriesTransId = Value
					DirtyFields( "SeriesTransId" ) = "SeriesTransId"
					AssignmentParams( "@param_SeriesTransId" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property SeriesName() As String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As String )
			' Strings are stored as given. Nothing, an empty string and any length all pass,
			' because the setter performs no validation of its own.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_SeriesName" ) Then
					Throw New ExpressionFoundException( "SeriesName" )
				Else
					m_SeriesName = Value
					DirtyFields( "SeriesName" ) = "SeriesName"
					AssignmentParams( "@param_SeriesName" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' TransNo is text even though it reads like a number, so leading zeros or other characters are
	''' kept exactly as assigned.
	''' </summary>
	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As String )
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_TransNo" ) Then
					Throw New ExpressionFoundException( "TransNo" )
				Else
					m_TransNo = Value
					DirtyFields( "TransNo" ) = "TransNo"
					AssignmentParams( "@param_TransNo" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property AckNumber() As Int32
		Get
			If Not IsAffected Then
				Return m_AckNumber
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			' The value is not compared with the current one. Assigning the same AckNumber still
			' records the column in DirtyFields and AssignmentParams.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AckNumber" ) Then
					Throw New ExpressionFoundException( "AckNumber" )
				Else
					m_AckNumber = Value
					DirtyFields( "AckNumber" ) = "AckNumber"
					AssignmentParams( "@param_AckNumber" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property AckDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_AckDate
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As DateTime )
			' The full DateTime, including its time part, is stored and passed into
			' AssignmentParams. Nothing here truncates it to a date.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AckDate" ) Then
					Throw New ExpressionFoundException( "AckDate" )
				Else
					m_AckDate = Value
					DirtyFields( "AckDate" ) = "AckDate"
					AssignmentParams( "@param_AckDate" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property AckTime() As DateTime
		Get
			If Not IsAffected Then
				Return m_AckTime
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As DateTime )
			' AckTime is set separately from AckDate. Changing one does not mark the other dirty.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AckTime" ) Then
					Throw New ExpressionFoundException( "AckTime" )
				Else
					m_AckTime = Value
					DirtyFields( "AckTime" ) = "AckTime"
					AssignmentParams( "@param_AckTime" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' ProductCode and BatchCode are plain Int32 values. This class does not check them against any
	''' other table.
	''' </summary>
	Public Property ProductCode() As Int32
		Get
			If Not IsAffected Then
				Return m_ProductCode
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ProductCode" ) Then
					Throw New ExpressionFoundException( "ProductCode" )
				Else
					m_ProductCode = Value
					DirtyFields( "ProductCode" ) = "ProductCode"
					AssignmentParams( "@param_ProductCode" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property BatchCode() As Int32
		Get
			If Not IsAffected Then
				Return m_BatchCode
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_BatchCode" ) Then
					Throw New ExpressionFoundException( "BatchCode" )
				Else
					m_BatchCode = Value
					DirtyFields( "BatchCode" ) = "BatchCode"
					AssignmentParams( "@param_BatchCode" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' BatchDescription has no link to BatchCode here; setting one leaves the other unchanged.
	''' </summary>
	Public Property BatchDescription() As String
		Get
			If Not IsAffected Then
				Return m_BatchDescription
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As String )
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_BatchDescription" ) Then
					Throw New ExpressionFoundException( "BatchDescription" )
				Else
					m_BatchDescription = Value
					DirtyFields( "BatchDescription" ) = "BatchDescription"
					AssignmentParams( "@param_BatchDescription" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	''' <summary>
	''' ExpiryDate is separate from ExpiryBatchCode further down. Each setter marks only its own
	''' column.
	''' </summary>
	Public Property ExpiryDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ExpiryDate
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As DateTime )
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ExpiryDate" ) Then
					Throw New ExpressionFoundException( "ExpiryDate" )
				Else
					m_ExpiryDate = Value
					DirtyFields( "ExpiryDate" ) = "ExpiryDate"
					AssignmentParams( "@param_ExpiryDate" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property Quantity() As Double
		Get
			If Not IsAffected Then
				Return m_Quantity
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' Quantity accepts any Double, including negative values and fractions. It is never
			' compared with AcceptedQty, RejectedQty, FreeQty or IssuedQty.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_Quantity" ) Then
					Throw New ExpressionFoundException( "Quantity" )
				Else
					m_Quantity = Value
					DirtyFields( "Quantity" ) = "Quantity"
					AssignmentParams( "@param_Quantity" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property FreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_FreeQty
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' FreeQty is stored apart from Quantity. Neither setter adjusts the other.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_FreeQty" ) Then
					Throw New ExpressionFoundException( "FreeQty" )
				Else
					m_FreeQty = Value
					DirtyFields( "FreeQty" ) = "FreeQty"
					AssignmentParams( "@param_FreeQty" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property Rate() As Double
		Get
			If Not IsAffected Then
				Return m_Rate
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' Rate is stored as given. GrossAmount, DiscAmount and TotalAmount are not
			' recalculated when it changes.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_Rate" ) Then
					Throw New ExpressionFoundException( "Rate" )
				Else
					m_Rate = Value
					DirtyFields( "Rate" ) = "Rate"
					AssignmentParams( "@param_Rate" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property DiscPer() As Double
		Get
			If Not IsAffected Then
				Return m_DiscPer
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' DiscPer has no range check, so values above 100 or below 0 are accepted. DiscAmount
			' is not derived from it in this class.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_DiscPer" ) Then
					Throw New ExpressionFoundException( "DiscPer" )
				Else
					m_DiscPer = Value
					DirtyFields( "DiscPer" ) = "DiscPer"
					AssignmentParams( "@param_DiscPer" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property DiscAmount() As Double
		Get
			If Not IsAffected Then
				Return m_DiscAmount
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' DiscAmount is independent of DiscPer here. A caller that changes one must set the
			' other itself if they should agree.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_DiscAmount" ) Then
					Throw New ExpressionFoundException( "DiscAmount" )
				Else
					m_DiscAmount = Value
					DirtyFields( "DiscAmount" ) = "DiscAmount"
					AssignmentParams( "@param_DiscAmount" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property OverAllDiscount() As Double
		Get
			If Not IsAffected Then
				Return m_OverAllDiscount
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' OverAllDiscount and OverallDiscValue, further down, are separate columns with
			' separate fields and separate "@param_" keys.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_OverAllDiscount" ) Then
					Throw New ExpressionFoundException( "OverAllDiscount" )
				Else
					m_OverAllDiscount = Value
					DirtyFields( "OverAllDiscount" ) = "OverAllDiscount"
					AssignmentParams( "@param_OverAllDiscount" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property GrossAmount() As Double
		Get
			If Not IsAffected Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' The amount columns are stored independently. For example, setting GrossAmount to 100
			' and VatAmount to 5 leaves TotalAmount at whatever it already held.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_GrossAmount" ) Then
					Throw New ExpressionFoundException( "GrossAmount" )
				Else
					m_GrossAmount = Value
					DirtyFields( "GrossAmount" ) = "GrossAmount"
					AssignmentParams( "@param_GrossAmount" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property VatAmount() As Double
		Get
			If Not IsAffected Then
				Return m_VatAmount
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' VatAmount is not derived from PurchaseTaxCode or SalesTaxCode by anything in this
			' class.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_VatAmount" ) Then
					Throw New ExpressionFoundException( "VatAmount" )
				Else
					m_VatAmount = Value
					DirtyFields( "VatAmount" ) = "VatAmount"
					AssignmentParams( "@param_VatAmount" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property TotalAmount() As Double
		Get
			If Not IsAffected Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' TotalAmount is a stored column here, not a computed one; the caller supplies it.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_TotalAmount" ) Then
					Throw New ExpressionFoundException( "TotalAmount" )
				Else
					m_TotalAmount = Value
					DirtyFields( "TotalAmount" ) = "TotalAmount"
					AssignmentParams( "@param_TotalAmount" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property MRP() As Double
		Get
			If Not IsAffected Then
				Return m_MRP
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' MRP, SalePrice and SaleUnit are each stored as given, with no comparison between
			' them.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_MRP" ) Then
					Throw New ExpressionFoundException( "MRP" )
				Else
					m_MRP = Value
					DirtyFields( "MRP" ) = "MRP"
					AssignmentParams( "@param_MRP" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property SalePrice() As Double
		Get
			If Not IsAffected Then
				Return m_SalePrice
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' SalePrice is not checked against MRP, so a value above MRP is accepted.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_SalePrice" ) Then
					Throw New ExpressionFoundException( "SalePrice" )
				Else
					m_SalePrice = Value
					DirtyFields( "SalePrice" ) = "SalePrice"
					AssignmentParams( "@param_SalePrice" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property SaleUnit() As Double
		Get
			If Not IsAffected Then
				Return m_SaleUnit
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_SaleUnit" ) Then
					Throw New ExpressionFoundException( "SaleUnit" )
				Else
					m_SaleUnit = Value
					DirtyFields( "SaleUnit" ) = "SaleUnit"
					AssignmentParams( "@param_SaleUnit" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property PurchaseTaxCode() As Int32
		Get
			If Not IsAffected Then
				Return m_PurchaseTaxCode
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			' Tax codes are stored as Int32 values only. What a given code means is decided
			' outside this class.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_PurchaseTaxCode" ) Then
					Throw New ExpressionFoundException( "PurchaseTaxCode" )
				Else
					m_PurchaseTaxCode = Value
					DirtyFields( "PurchaseTaxCode" ) = "PurchaseTaxCode"
					AssignmentParams( "@param_PurchaseTaxCode" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property OverallDiscValue() As Double
		Get
			If Not IsAffected Then
				Return m_OverallDiscValue
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' OverallDiscValue follows the standard pattern under its own key
			' "@param_OverallDiscValue". That key differs from "@param_OverAllDiscount", so an
			' expression on one column does not block the other.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_OverallDiscValue" ) Then
					Throw New ExpressionFoundException( "OverallDiscValue" )
				Else
					m_OverallDiscValue = Value
					DirtyFields( "OverallDiscValue" ) = "OverallDiscValue"
					AssignmentParams( "@param_OverallDiscValue" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property BatchType() As Byte
		Get
			If Not IsAffected Then
				Return m_BatchType
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Byte )
			' Assigning a Byte means values outside 0 to 255 cannot reach this setter. Callers
			' converting from a wider type must range-check first.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_BatchType" ) Then
					Throw New ExpressionFoundException( "BatchType" )
				Else
					m_BatchType = Value
					DirtyFields( "BatchType" ) = "BatchType"
					AssignmentParams( "@param_BatchType" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property RateMode() As Byte
		Get
			If Not IsAffected Then
				Return m_RateMode
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Byte )
			' RateMode shares the Byte limits of BatchType. Which values are meaningful is not
			' defined in this class.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_RateMode" ) Then
					Throw New ExpressionFoundException( "RateMode" )
				Else
					m_RateMode = Value
					DirtyFields( "RateMode" ) = "RateMode"
					AssignmentParams( "@param_RateMode" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property LessPercentage() As Double
		Get
			If Not IsAffected Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' LessPercentage is stored as given, with no range check, and it does not change any
			' amount column.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_LessPercentage" ) Then
					Throw New ExpressionFoundException( "LessPercentage" )
				Else
					m_LessPercentage = Value
					DirtyFields( "LessPercentage" ) = "LessPercentage"
					AssignmentParams( "@param_LessPercentage" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property AcceptedQty() As Double
		Get
			If Not IsAffected Then
				Return m_AcceptedQty
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' AcceptedQty and RejectedQty are independent. Their sum is not required to equal
			' Quantity.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AcceptedQty" ) Then
					Throw New ExpressionFoundException( "AcceptedQty" )
				Else
					m_AcceptedQty = Value
					DirtyFields( "AcceptedQty" ) = "AcceptedQty"
					AssignmentParams( "@param_AcceptedQty" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property RejectedQty() As Double
		Get
			If Not IsAffected Then
				Return m_RejectedQty
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' RejectedQty is stored on its own. Changing it leaves AcceptedQty and StockAffected
			' untouched.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_RejectedQty" ) Then
					Throw New ExpressionFoundException( "RejectedQty" )
				Else
					m_RejectedQty = Value
					DirtyFields( "RejectedQty" ) = "RejectedQty"
					AssignmentParams( "@param_RejectedQty" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property TerminalNumber() As Int32
		Get
			If Not IsAffected Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			' TerminalNumber is an ordinary Int32 column and follows the same guards as the
			' others.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_TerminalNumber" ) Then
					Throw New ExpressionFoundException( "TerminalNumber" )
				Else
					m_TerminalNumber = Value
					DirtyFields( "TerminalNumber" ) = "TerminalNumber"
					AssignmentParams( "@param_TerminalNumber" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property Remarks() As String
		Get
			If Not IsAffected Then
				Return m_Remarks
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As String )
			' Remarks accepts Nothing as well as text. A Nothing value is still placed into
			' AssignmentParams as is.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_Remarks" ) Then
					Throw New ExpressionFoundException( "Remarks" )
				Else
					m_Remarks = Value
					DirtyFields( "Remarks" ) = "Remarks"
					AssignmentParams( "@param_Remarks" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property PurchasePrice() As Double
		Get
			If Not IsAffected Then
				Return m_PurchasePrice
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' PurchasePrice, ItemCost and PurchaseUnit are separate columns. None of them is
			' derived from the others here.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_PurchasePrice" ) Then
					Throw New ExpressionFoundException( "PurchasePrice" )
				Else
					m_PurchasePrice = Value
					DirtyFields( "PurchasePrice" ) = "PurchasePrice"
					AssignmentParams( "@param_PurchasePrice" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property SalesTaxCode() As Int32
		Get
			If Not IsAffected Then
				Return m_SalesTaxCode
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			' SalesTaxCode is kept apart from PurchaseTaxCode, each with its own "@param_" key.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_SalesTaxCode" ) Then
					Throw New ExpressionFoundException( "SalesTaxCode" )
				Else
					m_SalesTaxCode = Value
					DirtyFields( "SalesTaxCode" ) = "SalesTaxCode"
					AssignmentParams( "@param_SalesTaxCode" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property SupplierCode() As String
		Get
			If Not IsAffected Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As String )
			' SupplierCode is a String, so codes such as "0012" keep their leading zeros, unlike
			' the Int32 CustomerCode.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_SupplierCode" ) Then
					Throw New ExpressionFoundException( "SupplierCode" )
				Else
					m_SupplierCode = Value
					DirtyFields( "SupplierCode" ) = "SupplierCode"
					AssignmentParams( "@param_SupplierCode" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property FSF() As Double
		Get
			If Not IsAffected Then
				Return m_FSF
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' FSF uses the same guarded setter as every other Double column; its meaning is not
			' defined in this class.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_FSF" ) Then
					Throw New ExpressionFoundException( "FSF" )
				Else
					m_FSF = Value
					DirtyFields( "FSF" ) = "FSF"
					AssignmentParams( "@param_FSF" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property ItemCost() As Double
		Get
			If Not IsAffected Then
				Return m_ItemCost
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' ItemCost is not computed from PurchasePrice or PurchaseUnit; the caller supplies it.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ItemCost" ) Then
					Throw New ExpressionFoundException( "ItemCost" )
				Else
					m_ItemCost = Value
					DirtyFields( "ItemCost" ) = "ItemCost"
					AssignmentParams( "@param_ItemCost" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property PurchaseUnit() As Double
		Get
			If Not IsAffected Then
				Return m_PurchaseUnit
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' PurchaseUnit and SaleUnit are separate columns, and neither setter converts between
			' them.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_PurchaseUnit" ) Then
					Throw New ExpressionFoundException( "PurchaseUnit" )
				Else
					m_PurchaseUnit = Value
					DirtyFields( "PurchaseUnit" ) = "PurchaseUnit"
					AssignmentParams( "@param_PurchaseUnit" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property StockAffected() As Boolean
		Get
			If Not IsAffected Then
				Return m_StockAffected
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Boolean )
			' Setting StockAffected only records the flag for this row. This class changes no
			' stock anywhere else.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_StockAffected" ) Then
					Throw New ExpressionFoundException( "StockAffected" )
				Else
					m_StockAffected = Value
					DirtyFields( "StockAffected" ) = "StockAffected"
					AssignmentParams( "@param_StockAffected" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property ExpiryBatchCode() As Int32
		Get
			If Not IsAffected Then
				Return m_ExpiryBatchCode
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			' ExpiryBatchCode is stored independently of BatchCode and ExpiryDate.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ExpiryBatchCode" ) Then
					Throw New ExpressionFoundException( "ExpiryBatchCode" )
				Else
					m_ExpiryBatchCode = Value
					DirtyFields( "ExpiryBatchCode" ) = "ExpiryBatchCode"
					AssignmentParams( "@param_ExpiryBatchCode" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property IssuedQty() As Double
		Get
			If Not IsAffected Then
				Return m_IssuedQty
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Double )
			' IssuedQty is not checked against Quantity or AcceptedQty, so it can exceed either.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_IssuedQty" ) Then
					Throw New ExpressionFoundException( "IssuedQty" )
				Else
					m_IssuedQty = Value
					DirtyFields( "IssuedQty" ) = "IssuedQty"
					AssignmentParams( "@param_IssuedQty" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property

	Public Property Id() As Int32
		Get
			If Not IsAffected Then
				Return m_Id
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Get
		Set( ByVal Value As Int32 )
			' Id can be assigned like any other column, and doing so adds "Id" to DirtyFields and
			' "@param_Id" to AssignmentParams. Callers that rely on Id to identify the row should
			' avoid changing it.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_Id" ) Then
					Throw New ExpressionFoundException( "Id" )
				Else
					m_Id = Value
					DirtyFields( "Id" ) = "Id"
					AssignmentParams( "@param_Id" ) = Value
				End If
			Else
				Throw New NoCurrentCustomerAckDetailException
			End If
		End Set
	End Property


	''' <summary>
	''' Builds an object bound to the CustomerAckDetail table without a selection condition. The
	''' connection and optional transaction go straight to GenericWrapper, and Table is assigned
	''' only after the base constructor returns. This constructor does not touch any column field,
	''' so each one starts at its type's default.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' The table name is set here in the derived class. Every column name used in
		' SetFieldValuesToFieldMembers and in the property setters must exist in this table.
		Table = "CustomerAckDetail"
	End Sub

	''' <summary>
	''' Builds an object bound to the same table, passing Condition and IsLockRequired to the base
	''' constructor unchanged. What Condition selects, and how the lock is taken, is decided by
	''' GenericWrapper. IsLockRequired defaults to False when the caller leaves it out.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Table is assigned after MyBase.New, exactly as in the other constructor, so both
		' overloads leave the object naming the same table.
		Table = "CustomerAckDetail"
	End Sub

	''' <summary>
	''' Copies one row from an open reader into the backing fields. It writes the m_ fields directly
	''' rather than going through the properties, so loading skips the IsAffected and
	''' ExpressionParams checks and adds nothing to DirtyFields or AssignmentParams. A freshly
	''' loaded object therefore has no pending assignments. The reader must already be positioned on
	''' a row, and its result set must contain every column named below. Derived classes can
	''' override this method to read more columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' Columns are read in a fixed order. If a conversion or lookup fails part-way, the fields
		' assigned before the failure keep their new values and the rest keep their old ones. The
		' exception is then rethrown to the caller.
		Try
			' Each column is looked up by name with GetOrdinal. A DBNull value is skipped rather
			' than converted, so the field keeps whatever it held before this call, for example 0
			' on a new object. If the reader has no column with this name, GetOrdinal fails and
			' the load stops here.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
				' CType performs a Visual Basic conversion from the boxed value, so a numeric
				' column of another integer type still loads. A value outside the Int32 range
				' raises an overflow instead of being truncated.
				m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
				m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				' String columns are converted with CType. A non-null value of any other type is
				' turned into its string form rather than rejected.
				m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
				m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then
				m_AckNumber = CType(Reader.GetValue(Reader.GetOrdinal("AckNumber")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then
				' AckDate and AckTime are separate DateTime columns, each read independently. A
				' null AckTime leaves m_AckTime unchanged even when AckDate loads.
				m_AckDate = CType(Reader.GetValue(Reader.GetOrdinal("AckDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then
				m_AckTime = CType(Reader.GetValue(Reader.GetOrdinal("AckTime")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ProductCode")) Then
				m_ProductCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchCode")) Then
				m_BatchCode = CType(Reader.GetValue(Reader.GetOrdinal("BatchCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchDescription")) Then
				m_BatchDescription = CType(Reader.GetValue(Reader.GetOrdinal("BatchDescription")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryDate")) Then
				m_ExpiryDate = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryDate")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
				' Quantity and the other Double columns accept any numeric provider type. For
				' example, a decimal column value of 12.50 converts to the Double 12.5.
				m_Quantity = CType(Reader.GetValue(Reader.GetOrdinal("Quantity")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
				m_FreeQty = CType(Reader.GetValue(Reader.GetOrdinal("FreeQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Rate")) Then
				m_Rate = CType(Reader.GetValue(Reader.GetOrdinal("Rate")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscPer")) Then
				m_DiscPer = CType(Reader.GetValue(Reader.GetOrdinal("DiscPer")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmount")) Then
				m_DiscAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverAllDiscount")) Then
				m_OverAllDiscount = CType(Reader.GetValue(Reader.GetOrdinal("OverAllDiscount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
				m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
				m_VatAmount = CType(Reader.GetValue(Reader.GetOrdinal("VatAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
				m_TotalAmount = CType(Reader.GetValue(Reader.GetOrdinal("TotalAmount")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
				m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalePrice")) Then
				m_SalePrice = CType(Reader.GetValue(Reader.GetOrdinal("SalePrice")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SaleUnit")) Then
				m_SaleUnit = CType(Reader.GetValue(Reader.GetOrdinal("SaleUnit")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseTaxCode")) Then
				' Tax codes are held as Int32, while SupplierCode further down is read as a
				' String.
				m_PurchaseTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseTaxCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDiscValue")) Then
				m_OverallDiscValue = CType(Reader.GetValue(Reader.GetOrdinal("OverallDiscValue")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("BatchType")) Then
				' BatchType is converted to Byte. A stored value of 256 or more, or a negative
				' value, overflows and aborts the rest of the load.
				m_BatchType = CType(Reader.GetValue(Reader.GetOrdinal("BatchType")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then
				' RateMode follows the same Byte conversion, so it has the same 0 to 255 limit as
				' BatchType.
				m_RateMode = CType(Reader.GetValue(Reader.GetOrdinal("RateMode")), Byte)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
				m_LessPercentage = CType(Reader.GetValue(Reader.GetOrdinal("LessPercentage")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then
				m_AcceptedQty = CType(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
				m_RejectedQty = CType(Reader.GetValue(Reader.GetOrdinal("RejectedQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
				m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
				' Remarks, like the other String columns, keeps its previous value when the column
				' is null. On a new object that previous value is Nothing, not an empty string.
				m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchasePrice")) Then
				m_PurchasePrice = CType(Reader.GetValue(Reader.GetOrdinal("PurchasePrice")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesTaxCode")) Then
				m_SalesTaxCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesTaxCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
				' SupplierCode is read as a String, even though CustomerCode is an Int32 in this
				' table.
				m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("FSF")) Then
				m_FSF = CType(Reader.GetValue(Reader.GetOrdinal("FSF")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ItemCost")) Then
				m_ItemCost = CType(Reader.GetValue(Reader.GetOrdinal("ItemCost")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("PurchaseUnit")) Then
				m_PurchaseUnit = CType(Reader.GetValue(Reader.GetOrdinal("PurchaseUnit")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("StockAffected")) Then
				' StockAffected converts through CType to Boolean. A numeric column value of 0
				' becomes False and any other number becomes True.
				m_StockAffected = CType(Reader.GetValue(Reader.GetOrdinal("StockAffected")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ExpiryBatchCode")) Then
				m_ExpiryBatchCode = CType(Reader.GetValue(Reader.GetOrdinal("ExpiryBatchCode")), Int32)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IssuedQty")) Then
				m_IssuedQty = CType(Reader.GetValue(Reader.GetOrdinal("IssuedQty")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
				' Id is read last. If any earlier column fails to load, Id keeps its previous
				' value.
				m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Int32)
			End If
		Catch Ex As Exception
			Throw Ex
		End Try
	End Sub

End Class
