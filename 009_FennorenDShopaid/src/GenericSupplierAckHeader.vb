' Wraps one record of the SupplierAckHeader table as an abstract class, keeping each column in a
' private field behind a typed property. Properties can be read or written only while the
' inherited IsAffected flag is False; otherwise they throw NoCurrentSupplierAckHeaderException.
' Each accepted write does three things: it stores the value, adds the property name to
' DirtyFields, and files the value under an "@param_" key in AssignmentParams. A write is refused
' when ExpressionParams already holds that key. SetFieldValuesToFieldMembers fills the fields from
' a data reader without going through the setters, so loaded values are never marked dirty. The
' two constructors choose between a new, unaffected record and one bound to a condition string;
' both point the wrapper at the same table.
#Region "Import Namespaces"
Imports System
Imports System.Data
Imports System.Data.SqlClient
#End Region

#Region "GenericSupplierAckHeader Class"
''' <summary>
''' The class can be serialized, so every private field below travels with the object. A derived
''' class must add its own columns, and GenericWrapper's state, in a serializable form for a round
''' trip to succeed.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSupplierAckHeader
	Inherits GenericWrapper

#Region "Member Variables"
	''' <summary>
	''' These fields are the only store for column values; getters return them as they are. A field
	''' that was never set or loaded keeps its .NET default: Nothing for strings, 0 for numbers and
	''' bytes, and DateTime.MinValue for dates. That default cannot be told apart from a real stored
	''' zero.
	''' </summary>
	Private	m_SupplierCode	As	String
	Private	m_TransNo	As	String
	Private	m_SeriesTransId	As	Integer
	Private	m_SeriesName	As	String
	Private	m_AckNumber	As	Integer
	''' <summary>
	''' AckDate and AckTime are both full DateTime values. Nothing here strips the time part from
	''' one or the date part from the other, so callers decide which part is meaningful.
	''' </summary>
	Private	m_AckDate	As	DateTime
	Private	m_AckTime	As	DateTime
	Private	m_Quantity	As	Double
	Private	m_AcceptedQty	As	Double
	Private	m_RejectedQty	As	Double
	Private	m_FreeQty	As	Double
	Private	m_GrossAmount	As	Double
	Private	m_VatAmount	As	Double
	Private	m_TotalAmount	As	Double
	Private	m_UserName	As	String
	Private	m_ApprovedBy	As	String
	''' <summary>
	''' TransactionValidity and Ratemode are Byte, so only 0 to 255 fit. A wider database value
	''' fails on conversion in SetFieldValuesToFieldMembers rather than being truncated.
	''' </summary>
	Private	m_TransactionValidity	As	Byte
	Private	m_Ratemode	As	Byte
	Private	m_LessPercentage	As	Double
	Private	m_DiscAmt	As	Double
	Private	m_OverallDisc	As	Double
	Private	m_ReferenceNumber	As	String
	Private	m_ReferenceDate	As	DateTime
	Private	m_TerminalNumber	As	Integer
	Private	m_CancellationDate	As	DateTime
	Private	m_CancelledUser	As	String
	Private	m_PrintCount	As	Integer
	Private	m_AckMode	As	Integer
	Private	m_ClaimFromDate	As	DateTime
	Private	m_ClaimToDate	As	DateTime
	Private	m_AdjustedValue	As	Double
	Private	m_Balance	As	Double
	Private	m_ExcessShortage	As	Double

#End Region

#Region "Properties"
#Region "Field Properties"
	''' <summary>
	''' Every property below follows this same pattern, so a change to the guard or to the
	''' bookkeeping here must be repeated in all of them to keep them consistent.
	''' </summary>
	Public Property SupplierCode() As String
		Get
			' The read is allowed only on the not-affected path. Once IsAffected is True, even a
			' value already loaded into m_SupplierCode cannot be read back through the property.
			If Not IsAffected Then
				Return m_SupplierCode
			End If
			' Reached only when IsAffected is True, so the getter either returns the field or
			' throws; it never returns a placeholder.
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As String)			
			If Not IsAffected Then
				' A column cannot carry both a plain assigned value and an expression parameter.
				' The key checked here uses the same "@param_" name that the Else branch writes
				' into AssignmentParams, so the two dictionaries share one naming scheme.
				If ExpressionParams.ContainsKey( "@param_SupplierCode" ) Then
					Throw New ExpressionFoundException( "SupplierCode" )
				Else
					' The field, DirtyFields and AssignmentParams are updated together. Skipping
					' either dictionary would let the in-memory value drift from what the wrapper
					' tracks as changed.
					m_SupplierCode = Value
					' Indexer assignment overwrites an existing entry. Setting SupplierCode twice
					' therefore leaves one dirty entry and, through AssignmentParams, only the
					' latest value.
					DirtyFields( "SupplierCode" ) = "SupplierCode"
					AssignmentParams( "@param_SupplierCode" ) = Value
				End If
			Else
				' Writes are refused under the same IsAffected condition as reads, so an affected
				' instance cannot be modified one field at a time through these properties.
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				Return m_TransNo
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As String)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_TransNo" ) Then
					Throw New ExpressionFoundException( "TransNo" )
				Else
					m_TransNo = Value
					DirtyFields( "TransNo" ) = "TransNo"
					AssignmentParams( "@param_TransNo" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' Integer-typed columns such as SeriesTransId go to AssignmentParams as boxed Integers, so the
	''' parameter keeps its numeric type rather than becoming text.
	''' </summary>
	Public Property SeriesTransId() As Integer
		Get
			If Not IsAffected Then
				Return m_SeriesTransId
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Integer)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_SeriesTransId" ) Then
					Throw New ExpressionFoundException( "SeriesTransId" )
				Else
					m_SeriesTransId = Value
					DirtyFields( "SeriesTransId" ) = "SeriesTransId"
					AssignmentParams( "@param_SeriesTransId" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property SeriesName() As String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As String)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_SeriesName" ) Then
					Throw New ExpressionFoundException( "SeriesName" )
				Else
					m_SeriesName = Value
					DirtyFields( "SeriesName" ) = "SeriesName"
					AssignmentParams( "@param_SeriesName" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property AckNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_AckNumber
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Integer)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AckNumber" ) Then
					Throw New ExpressionFoundException( "AckNumber" )
				Else
					m_AckNumber = Value
					DirtyFields( "AckNumber" ) = "AckNumber"
					AssignmentParams( "@param_AckNumber" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' DateTime values are stored as they are given, with no check of range or Kind.
	''' DateTime.MinValue, the field default, is passed on like any other date once assigned.
	''' </summary>
	Public Property AckDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_AckDate
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As DateTime)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AckDate" ) Then
					Throw New ExpressionFoundException( "AckDate" )
				Else
					m_AckDate = Value
					DirtyFields( "AckDate" ) = "AckDate"
					AssignmentParams( "@param_AckDate" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property AckTime() As DateTime
		Get
			If Not IsAffected Then
				Return m_AckTime
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As DateTime)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AckTime" ) Then
					Throw New ExpressionFoundException( "AckTime" )
				Else
					m_AckTime = Value
					DirtyFields( "AckTime" ) = "AckTime"
					AssignmentParams( "@param_AckTime" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' Quantities and amounts are Double, so a value such as 0.1 is kept as the nearest binary
	''' fraction. Sums of these fields may show small rounding differences.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If Not IsAffected Then
				Return m_Quantity
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_Quantity" ) Then
					Throw New ExpressionFoundException( "Quantity" )
				Else
					m_Quantity = Value
					DirtyFields( "Quantity" ) = "Quantity"
					AssignmentParams( "@param_Quantity" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' AcceptedQty, RejectedQty and FreeQty are set independently. No setter checks them against
	''' Quantity, so for example Quantity 10 with AcceptedQty 8 and RejectedQty 5 is accepted.
	''' </summary>
	Public Property AcceptedQty() As Double
		Get
			If Not IsAffected Then
				Return m_AcceptedQty
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AcceptedQty" ) Then
					Throw New ExpressionFoundException( "AcceptedQty" )
				Else
					m_AcceptedQty = Value
					DirtyFields( "AcceptedQty" ) = "AcceptedQty"
					AssignmentParams( "@param_AcceptedQty" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property RejectedQty() As Double
		Get
			If Not IsAffected Then
				Return m_RejectedQty
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_RejectedQty" ) Then
					Throw New ExpressionFoundException( "RejectedQty" )
				Else
					m_RejectedQty = Value
					DirtyFields( "RejectedQty" ) = "RejectedQty"
					AssignmentParams( "@param_RejectedQty" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property FreeQty() As Double
		Get
			If Not IsAffected Then
				Return m_FreeQty
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_FreeQty" ) Then
					Throw New ExpressionFoundException( "FreeQty" )
				Else
					m_FreeQty = Value
					DirtyFields( "FreeQty" ) = "FreeQty"
					AssignmentParams( "@param_FreeQty" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' GrossAmount, VatAmount and TotalAmount are separate stored values. Setting one never
	''' recomputes the others, so a caller changing GrossAmount must also set TotalAmount if they
	''' are meant to agree.
	''' </summary>
	Public Property GrossAmount() As Double
		Get
			If Not IsAffected Then
				Return m_GrossAmount
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_GrossAmount" ) Then
					Throw New ExpressionFoundException( "GrossAmount" )
				Else
					m_GrossAmount = Value
					DirtyFields( "GrossAmount" ) = "GrossAmount"
					AssignmentParams( "@param_GrossAmount" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property VatAmount() As Double
		Get
			If Not IsAffected Then
				Return m_VatAmount
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_VatAmount" ) Then
					Throw New ExpressionFoundException( "VatAmount" )
				Else
					m_VatAmount = Value
					DirtyFields( "VatAmount" ) = "VatAmount"
					AssignmentParams( "@param_VatAmount" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property TotalAmount() As Double
		Get
			If Not IsAffected Then
				Return m_TotalAmount
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_TotalAmount" ) Then
					Throw New ExpressionFoundException( "TotalAmount" )
				Else
					m_TotalAmount = Value
					DirtyFields( "TotalAmount" ) = "TotalAmount"
					AssignmentParams( "@param_TotalAmount" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property UserName() As String
		Get
			If Not IsAffected Then
				Return m_UserName
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As String)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_UserName" ) Then
					Throw New ExpressionFoundException( "UserName" )
				Else
					m_UserName = Value
					DirtyFields( "UserName" ) = "UserName"
					AssignmentParams( "@param_UserName" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property ApprovedBy() As String
		Get
			If Not IsAffected Then
				Return m_ApprovedBy
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As String)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ApprovedBy" ) Then
					Throw New ExpressionFoundException( "ApprovedBy" )
				Else
					m_ApprovedBy = Value
					DirtyFields( "ApprovedBy" ) = "ApprovedBy"
					AssignmentParams( "@param_ApprovedBy" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' The Byte parameter bounds values to 0 through 255. A caller passing an Integer such as 300
	''' without strict typing fails with an overflow during the implicit conversion, before this
	''' setter runs.
	''' </summary>
	Public Property TransactionValidity() As Byte
		Get
			If Not IsAffected Then
				Return m_TransactionValidity
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Byte)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_TransactionValidity" ) Then
					Throw New ExpressionFoundException( "TransactionValidity" )
				Else
					m_TransactionValidity = Value
					DirtyFields( "TransactionValidity" ) = "TransactionValidity"
					AssignmentParams( "@param_TransactionValidity" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property Ratemode() As Byte
		Get
			If Not IsAffected Then
				Return m_Ratemode
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Byte)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_Ratemode" ) Then
					Throw New ExpressionFoundException( "Ratemode" )
				Else
					m_Ratemode = Value
					DirtyFields( "Ratemode" ) = "Ratemode"
					AssignmentParams( "@param_Ratemode" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' LessPercentage, DiscAmt and OverallDisc are kept as independent numbers. No setter derives a
	''' discount amount from a percentage.
	''' </summary>
	Public Property LessPercentage() As Double
		Get
			If Not IsAffected Then
				Return m_LessPercentage
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_LessPercentage" ) Then
					Throw New ExpressionFoundException( "LessPercentage" )
				Else
					m_LessPercentage = Value
					DirtyFields( "LessPercentage" ) = "LessPercentage"
					AssignmentParams( "@param_LessPercentage" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property DiscAmt() As Double
		Get
			If Not IsAffected Then
				Return m_DiscAmt
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_DiscAmt" ) Then
					Throw New ExpressionFoundException( "DiscAmt" )
				Else
					m_DiscAmt = Value
					DirtyFields( "DiscAmt" ) = "DiscAmt"
					AssignmentParams( "@param_DiscAmt" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property OverallDisc() As Double
		Get
			If Not IsAffected Then
				Return m_OverallDisc
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_OverallDisc" ) Then
					Throw New ExpressionFoundException( "OverallDisc" )
				Else
					m_OverallDisc = Value
					DirtyFields( "OverallDisc" ) = "OverallDisc"
					AssignmentParams( "@param_OverallDisc" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property ReferenceNumber() As String
		Get
			If Not IsAffected Then
				Return m_ReferenceNumber
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As String)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ReferenceNumber" ) Then
					Throw New ExpressionFoundException( "ReferenceNumber" )
				Else
					m_ReferenceNumber = Value
					DirtyFields( "ReferenceNumber" ) = "ReferenceNumber"
					AssignmentParams( "@param_ReferenceNumber" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property ReferenceDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ReferenceDate
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As DateTime)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ReferenceDate" ) Then
					Throw New ExpressionFoundException( "ReferenceDate" )
				Else
					m_ReferenceDate = Value
					DirtyFields( "ReferenceDate" ) = "ReferenceDate"
					AssignmentParams( "@param_ReferenceDate" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property TerminalNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_TerminalNumber
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Integer)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_TerminalNumber" ) Then
					Throw New ExpressionFoundException( "TerminalNumber" )
				Else
					m_TerminalNumber = Value
					DirtyFields( "TerminalNumber" ) = "TerminalNumber"
					AssignmentParams( "@param_TerminalNumber" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' CancellationDate and CancelledUser are ordinary fields. Setting them does not change
	''' TransactionValidity or any other field.
	''' </summary>
	Public Property CancellationDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_CancellationDate
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As DateTime)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_CancellationDate" ) Then
					Throw New ExpressionFoundException( "CancellationDate" )
				Else
					m_CancellationDate = Value
					DirtyFields( "CancellationDate" ) = "CancellationDate"
					AssignmentParams( "@param_CancellationDate" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property CancelledUser() As String
		Get
			If Not IsAffected Then
				Return m_CancelledUser
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As String)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_CancelledUser" ) Then
					Throw New ExpressionFoundException( "CancelledUser" )
				Else
					m_CancelledUser = Value
					DirtyFields( "CancelledUser" ) = "CancelledUser"
					AssignmentParams( "@param_CancelledUser" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' PrintCount is written only by assignment. Nothing here increments it, so a caller must read
	''' it, add one and set it back.
	''' </summary>
	Public Property PrintCount() As Integer
		Get
			If Not IsAffected Then
				Return m_PrintCount
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Integer)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_PrintCount" ) Then
					Throw New ExpressionFoundException( "PrintCount" )
				Else
					m_PrintCount = Value
					DirtyFields( "PrintCount" ) = "PrintCount"
					AssignmentParams( "@param_PrintCount" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property AckMode() As Integer
		Get
			If Not IsAffected Then
				Return m_AckMode
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Integer)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AckMode" ) Then
					Throw New ExpressionFoundException( "AckMode" )
				Else
					m_AckMode = Value
					DirtyFields( "AckMode" ) = "AckMode"
					AssignmentParams( "@param_AckMode" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' ClaimFromDate and ClaimToDate are not compared, so a From date later than the To date is
	''' stored without complaint.
	''' </summary>
	Public Property ClaimFromDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ClaimFromDate
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As DateTime)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ClaimFromDate" ) Then
					Throw New ExpressionFoundException( "ClaimFromDate" )
				Else
					m_ClaimFromDate = Value
					DirtyFields( "ClaimFromDate" ) = "ClaimFromDate"
					AssignmentParams( "@param_ClaimFromDate" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property ClaimToDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ClaimToDate
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As DateTime)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ClaimToDate" ) Then
					Throw New ExpressionFoundException( "ClaimToDate" )
				Else
					m_ClaimToDate = Value
					DirtyFields( "ClaimToDate" ) = "ClaimToDate"
					AssignmentParams( "@param_ClaimToDate" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property AdjustedValue() As Double
		Get
			If Not IsAffected Then
				Return m_AdjustedValue
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_AdjustedValue" ) Then
					Throw New ExpressionFoundException( "AdjustedValue" )
				Else
					m_AdjustedValue = Value
					DirtyFields( "AdjustedValue" ) = "AdjustedValue"
					AssignmentParams( "@param_AdjustedValue" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	Public Property Balance() As Double
		Get
			If Not IsAffected Then
				Return m_Balance
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_Balance" ) Then
					Throw New ExpressionFoundException( "Balance" )
				Else
					m_Balance = Value
					DirtyFields( "Balance" ) = "Balance"
					AssignmentParams( "@param_Balance" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

	''' <summary>
	''' This is the last column property; the reader mapping below must list the same columns for
	''' loaded values to reach these fields.
	''' </summary>
	Public Property ExcessShortage() As Double
		Get
			If Not IsAffected Then
				Return m_ExcessShortage
			End If
			Throw New NoCurrentSupplierAckHeaderException
		End Get
		Set(ByVal Value As Double)			
			If Not IsAffected Then
				If ExpressionParams.ContainsKey( "@param_ExcessShortage" ) Then
					Throw New ExpressionFoundException( "ExcessShortage" )
				Else
					m_ExcessShortage = Value
					DirtyFields( "ExcessShortage" ) = "ExcessShortage"
					AssignmentParams( "@param_ExcessShortage" ) = Value
				End If
			Else
				Throw New NoCurrentSupplierAckHeaderException				
			End If

		End Set
	End Property

#End Region

#End Region

#Region "Construction"

	''' <summary>
	''' Creates an instance of a non-affected Supplier Ack Header.
	''' </summary>
	''' <param name="connection">connection to the data store</param>
	'''<param name="transaction">transaction the connection may be enlisted in. </param>
	''' <remarks>Call the construction when creating a new record</remarks>
	Protected Sub New( ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing )
		' Arguments pass straight to GenericWrapper; the optional Transaction defaults to Nothing
		' when the caller does not give one.
		MyBase.New( Connection, Transaction )

		' Table must be assigned after MyBase.New returns, because the base constructor runs
		' first. Any base logic that needs the table name cannot see it during construction.
		Me.Table = "SupplierAckHeader"
		'This is not necessary IsAffected and no need for affection

	End Sub

	''' <summary>
	''' Creates an instance of supplier Ack Header affected by the given condition
	''' </summary>
	''' <param name="Condition">Condition by which Supplier Ack Header instantiated is affected</param>
	''' <param name="Connection">connection to the data store</param>
	''' <param name="Transaction">transaction the connection may be enlisted in.</param>
	''' <param name="IsLockRequired">Lock status of the record</param>
	''' <remarks>Call the construction when retrieving one or more records from the data store</remarks>
	Protected Sub New( ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' The condition string, lock flag and transaction are handed to GenericWrapper unchanged.
		' Any use of them, including whether a lock is taken, happens there.
		MyBase.New( Condition, Connection, Transaction, IsLockRequired )
		' The table name is set the same way in both constructors. A derived class that renames
		' the table must change both places.
		Me.Table = "SupplierAckHeader"			

	End Sub
#End Region

#Region "Public Methods"

#End Region

#Region "Private Members"
	''' <summary>
	''' Copies one reader row into the private fields by column name, so column order in the query
	''' does not matter, but every named column must be present. A missing name makes GetOrdinal
	''' fail, and no later column is copied. The method writes fields directly, bypassing the
	''' setters, so IsAffected is not checked and DirtyFields and AssignmentParams stay untouched. A
	''' database NULL leaves that field at its previous value rather than clearing it, so reusing an
	''' instance for a second row can carry over values from the first row.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers( ByVal Reader As IDataReader )
		Try
			' Each column is looked up twice, once for the null test and once for the read. The
			' ordinal is stable within a reader, so both lookups point at the same column.
			If Not Reader.IsDBNull( Reader.GetOrdinal( "SupplierCode" ) ) Then
				' Reader.GetValue returns Object and CType converts it with Visual Basic rules. A
				' numeric column would be turned into its text form, for example 42 becoming "42",
				' rather than rejected.
				m_SupplierCode = CType( Reader.GetValue( Reader.GetOrdinal( "SupplierCode" ) ), String )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "TransNo" ) ) Then
				m_TransNo = CType( Reader.GetValue( Reader.GetOrdinal( "TransNo" ) ), String )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "SeriesTransId" ) ) Then
				' The Integer conversion goes through Visual Basic conversion rules, so a database
				' decimal such as 7.5 is rounded to the nearest even whole number, 8, rather than
				' failing.
				m_SeriesTransId = CType( Reader.GetValue( Reader.GetOrdinal( "SeriesTransId" ) ), Integer )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "SeriesName" ) ) Then
				m_SeriesName = CType( Reader.GetValue( Reader.GetOrdinal( "SeriesName" ) ), String )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "AckNumber" ) ) Then
				m_AckNumber = CType( Reader.GetValue( Reader.GetOrdinal( "AckNumber" ) ), Integer )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "AckDate" ) ) Then
				' A date column arrives as a boxed DateTime and unboxes directly. A text column
				' would be parsed with the current culture's date format.
				m_AckDate = CType( Reader.GetValue( Reader.GetOrdinal( "AckDate" ) ), DateTime )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "AckTime" ) ) Then
				m_AckTime = CType( Reader.GetValue( Reader.GetOrdinal( "AckTime" ) ), DateTime )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "Quantity" ) ) Then
				' Decimal or float columns both convert to Double here; for example, a decimal
				' 12.50 becomes 12.5.
				m_Quantity = CType( Reader.GetValue( Reader.GetOrdinal( "Quantity" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "AcceptedQty" ) ) Then
				m_AcceptedQty = CType( Reader.GetValue( Reader.GetOrdinal( "AcceptedQty" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "RejectedQty" ) ) Then
				m_RejectedQty = CType( Reader.GetValue( Reader.GetOrdinal( "RejectedQty" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "FreeQty" ) ) Then
				m_FreeQty = CType( Reader.GetValue( Reader.GetOrdinal( "FreeQty" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "GrossAmount" ) ) Then
				m_GrossAmount = CType( Reader.GetValue( Reader.GetOrdinal( "GrossAmount" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "VatAmount" ) ) Then
				m_VatAmount = CType( Reader.GetValue( Reader.GetOrdinal( "VatAmount" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "TotalAmount" ) ) Then
				m_TotalAmount = CType( Reader.GetValue( Reader.GetOrdinal( "TotalAmount" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "UserName" ) ) Then
				m_UserName = CType( Reader.GetValue( Reader.GetOrdinal( "UserName" ) ), String )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "ApprovedBy" ) ) Then
				m_ApprovedBy = CType( Reader.GetValue( Reader.GetOrdinal( "ApprovedBy" ) ), String )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "TransactionValidity" ) ) Then
				' Conversion to Byte throws OverflowException for values outside 0 to 255. Earlier
				' fields in this method have already been assigned by then, so the object is left
				' partly filled.
				m_TransactionValidity = CType( Reader.GetValue( Reader.GetOrdinal( "TransactionValidity" ) ), Byte )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "Ratemode" ) ) Then
				m_Ratemode = CType( Reader.GetValue( Reader.GetOrdinal( "Ratemode" ) ), Byte )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "LessPercentage" ) ) Then
				m_LessPercentage = CType( Reader.GetValue( Reader.GetOrdinal( "LessPercentage" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "DiscAmt" ) ) Then
				m_DiscAmt = CType( Reader.GetValue( Reader.GetOrdinal( "DiscAmt" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "OverallDisc" ) ) Then
				m_OverallDisc = CType( Reader.GetValue( Reader.GetOrdinal( "OverallDisc" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "ReferenceNumber" ) ) Then
				m_ReferenceNumber = CType( Reader.GetValue( Reader.GetOrdinal( "ReferenceNumber" ) ), String )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "ReferenceDate" ) ) Then
				m_ReferenceDate = CType( Reader.GetValue( Reader.GetOrdinal( "ReferenceDate" ) ), DateTime )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "TerminalNumber" ) ) Then
				m_TerminalNumber = CType( Reader.GetValue( Reader.GetOrdinal( "TerminalNumber" ) ), Integer )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "CancellationDate" ) ) Then
				m_CancellationDate = CType( Reader.GetValue( Reader.GetOrdinal( "CancellationDate" ) ), DateTime )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "CancelledUser" ) ) Then
				m_CancelledUser = CType( Reader.GetValue( Reader.GetOrdinal( "CancelledUser" ) ), String )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "PrintCount" ) ) Then
				m_PrintCount = CType( Reader.GetValue( Reader.GetOrdinal( "PrintCount" ) ), Integer )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "AckMode" ) ) Then
				m_AckMode = CType( Reader.GetValue( Reader.GetOrdinal( "AckMode" ) ), Integer )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "ClaimFromDate" ) ) Then
				m_ClaimFromDate = CType( Reader.GetValue( Reader.GetOrdinal( "ClaimFromDate" ) ), DateTime )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "ClaimToDate" ) ) Then
				m_ClaimToDate = CType( Reader.GetValue( Reader.GetOrdinal( "ClaimToDate" ) ), DateTime )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "AdjustedValue" ) ) Then
				m_AdjustedValue = CType( Reader.GetValue( Reader.GetOrdinal( "AdjustedValue" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "Balance" ) ) Then
				m_Balance = CType( Reader.GetValue( Reader.GetOrdinal( "Balance" ) ), Double )	
			End If
			If Not Reader.IsDBNull( Reader.GetOrdinal( "ExcessShortage" ) ) Then
				' This is the last mapped column. Adding a column means adding a field, a property
				' and a block here, in any order relative to the other blocks.
				m_ExcessShortage = CType( Reader.GetValue( Reader.GetOrdinal( "ExcessShortage" ) ), Double )	
			End If
		Catch ex As Exception
			' Any failure from GetOrdinal, GetValue or a conversion leaves this method here.
			' Fields assigned before the failing column keep their new values.
			Throw ex
		End Try
	End Sub
#End Region

End Class
#End Region
