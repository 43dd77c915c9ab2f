' Gives typed access to one row of the CustomerAckHeader table and records which columns a caller
' has changed. The constructors pass the connection, optional transaction and, in the second form,
' a condition and lock flag to GenericWrapper, then set Table to the table name.
' SetFieldValuesToFieldMembers copies the reader's current row into the private fields. Each
' property getter returns its field only while IsAffected is False. Each setter also writes the
' field name into DirtyFields and the value into AssignmentParams under "@param_<Name>", unless
' ExpressionParams already holds that key. IsAffected, ExpressionParams, DirtyFields,
' AssignmentParams and Table are used here but not declared here.
Imports System.Data
Imports Fennoren

''' <summary>
''' Serializable lets an instance be serialized with its field values. Every field below is a
''' String, Integer, Double, Byte or Date, so none of them blocks that.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCustomerAckHeader
	Inherits GenericWrapper

	'Fields of the Business Object
	Private m_CustomerCode As Integer
	''' <summary>
	''' String fields stay Nothing when the column was NULL or never loaded, so callers must expect
	''' Nothing as well as text.
	''' </summary>
	Private m_TransNo As String
	Private m_SeriesTransId As Integer
	Private m_SeriesName As String
	Private m_AckNumber As Integer
	''' <summary>
	''' AckDate and AckTime are separate Date fields loaded from separate columns. Nothing here
	''' combines them or keeps them consistent.
	''' </summary>
	Private m_AckDate As Date
	Private m_AckTime As Date
	Private m_Quantity As Double
	Private m_AcceptedQty As Double
	Private m_RejectedQty As Double
	Private m_FreeQty As Double
	Private m_GrossAmount As Double
	Private m_VatAmount As Double
	Private m_TotalAmount As Double
	Private m_UserName As String
	Private m_ApprovedBy As String
	''' <summary>
	''' Byte holds only 0 to 255. A loaded value outside that range makes CByte in the loader throw
	''' instead of wrapping round.
	''' </summary>
	Private m_TransactionValidity As Byte
	Private m_RateMode As Byte
	Private m_LessPercentage As Double
	Private m_DiscAmt As Double
	Private m_OverallDisc As Double
	Private m_ReferenceNumber As String
	Private m_ReferenceDate As Date
	Private m_TerminalNumber As Integer
	''' <summary>
	''' A NULL CancellationDate is skipped by the loader, so the field stays Date.MinValue. That
	''' default, not Nothing, is what marks "no value" for this Date field.
	''' </summary>
	Private m_CancellationDate As Date
	Private m_CancelledUser As String
	Private m_PrintCount As Integer
	Private m_SalesManCode As Integer

	'Properties
	Public Property CustomerCode() As Integer
		Get
			' Reads are refused once IsAffected is True, so the getter cannot return a stale
			' value. Every getter in the class uses this same guard.
			If Not (IsAffected) Then
				Return m_CustomerCode
			Else
				' NoCurrentCustomerAckHeaderException is the only failure a getter raises itself.
				' Callers that may read after IsAffected turns True must catch it.
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			' The setter checks IsAffected first, so a write to an affected object fails with the
			' same exception as a read. The expression check is never reached in that case.
			If Not (IsAffected) Then
				' A column already tied to an expression under "@param_CustomerCode" cannot also
				' take a plain value. The setter throws and changes nothing, so the expression
				' entry stays the only one for that key.
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("CustomerCode")
				Else
					' The field is updated before the two dictionaries, so the getter returns the
					' new value right after the set.
					m_CustomerCode = Value
					' DirtyFields is keyed by the property name, and the key is stored again as
					' the value. Setting the same property twice overwrites one entry, so the name
					' appears once no matter how often it is assigned.
					DirtyFields("CustomerCode") = "CustomerCode"
					' The indexer replaces any earlier value for the key. For example, setting
					' CustomerCode to 5 and then to 7 leaves one entry, "@param_CustomerCode" = 7.
					' The Integer is boxed into the dictionary.
					AssignmentParams("@param_CustomerCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	''' <summary>
	''' TransNo and the other String setters accept Nothing and an empty string unchanged. Either is
	''' recorded in AssignmentParams as given.
	''' </summary>
	Public Property TransNo() As String
		Get
			If Not (IsAffected) Then
				Return m_TransNo
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("TransNo")
				Else
					m_TransNo = Value
					DirtyFields("TransNo") = "TransNo"
					AssignmentParams("@param_TransNo") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property SeriesTransId() As Integer
		Get
			If Not (IsAffected) Then
				Return m_SeriesTransId
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("SeriesTransId")
				Else
					m_SeriesTransId = Value
					DirtyFields("SeriesTransId") = "SeriesTransId"
					AssignmentParams("@param_SeriesTransId") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property SeriesName() As String
		Get
			If Not (IsAffected) Then
				Return m_SeriesName
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_SeriesName") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields("SeriesName") = "SeriesName"
					AssignmentParams("@param_SeriesName") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property AckNumber() As Integer
		Get
			If Not (IsAffected) Then
				Return m_AckNumber
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_AckNumber") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("AckNumber")
				Else
					m_AckNumber = Value
					DirtyFields("AckNumber") = "AckNumber"
					AssignmentParams("@param_AckNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	''' <summary>
	''' Any Date, including Date.MinValue, is accepted and recorded. Nothing compares AckDate with
	''' AckTime or ReferenceDate.
	''' </summary>
	Public Property AckDate() As Date
		Get
			If Not (IsAffected) Then
				Return m_AckDate
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_AckDate") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("AckDate")
				Else
					m_AckDate = Value
					DirtyFields("AckDate") = "AckDate"
					AssignmentParams("@param_AckDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property AckTime() As Date
		Get
			If Not (IsAffected) Then
				Return m_AckTime
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_AckTime") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("AckTime")
				Else
					m_AckTime = Value
					DirtyFields("AckTime") = "AckTime"
					AssignmentParams("@param_AckTime") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	''' <summary>
	''' Quantity, AcceptedQty, RejectedQty and FreeQty are set independently. The class never
	''' checks, for example, that accepted plus rejected equals Quantity.
	''' </summary>
	Public Property Quantity() As Double
		Get
			If Not (IsAffected) Then
				Return m_Quantity
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_Quantity") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("Quantity")
				Else
					m_Quantity = Value
					DirtyFields("Quantity") = "Quantity"
					AssignmentParams("@param_Quantity") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property AcceptedQty() As Double
		Get
			If Not (IsAffected) Then
				Return m_AcceptedQty
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_AcceptedQty") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("AcceptedQty")
				Else
					m_AcceptedQty = Value
					DirtyFields("AcceptedQty") = "AcceptedQty"
					AssignmentParams("@param_AcceptedQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property RejectedQty() As Double
		Get
			If Not (IsAffected) Then
				Return m_RejectedQty
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_RejectedQty") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("RejectedQty")
				Else
					m_RejectedQty = Value
					DirtyFields("RejectedQty") = "RejectedQty"
					AssignmentParams("@param_RejectedQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property FreeQty() As Double
		Get
			If Not (IsAffected) Then
				Return m_FreeQty
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_FreeQty") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("FreeQty")
				Else
					m_FreeQty = Value
					DirtyFields("FreeQty") = "FreeQty"
					AssignmentParams("@param_FreeQty") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	''' <summary>
	''' GrossAmount, VatAmount and TotalAmount are stored as given. TotalAmount is not derived from
	''' the other two here, so a caller changing one must set the others itself.
	''' </summary>
	Public Property GrossAmount() As Double
		Get
			If Not (IsAffected) Then
				Return m_GrossAmount
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_GrossAmount") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("GrossAmount")
				Else
					m_GrossAmount = Value
					DirtyFields("GrossAmount") = "GrossAmount"
					AssignmentParams("@param_GrossAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property VatAmount() As Double
		Get
			If Not (IsAffected) Then
				Return m_VatAmount
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_VatAmount") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("VatAmount")
				Else
					m_VatAmount = Value
					DirtyFields("VatAmount") = "VatAmount"
					AssignmentParams("@param_VatAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property TotalAmount() As Double
		Get
			If Not (IsAffected) Then
				Return m_TotalAmount
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_TotalAmount") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("TotalAmount")
				Else
					m_TotalAmount = Value
					DirtyFields("TotalAmount") = "TotalAmount"
					AssignmentParams("@param_TotalAmount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property UserName() As String
		Get
			If Not (IsAffected) Then
				Return m_UserName
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_UserName") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("UserName")
				Else
					m_UserName = Value
					DirtyFields("UserName") = "UserName"
					AssignmentParams("@param_UserName") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property ApprovedBy() As String
		Get
			If Not (IsAffected) Then
				Return m_ApprovedBy
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_ApprovedBy") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("ApprovedBy")
				Else
					m_ApprovedBy = Value
					DirtyFields("ApprovedBy") = "ApprovedBy"
					AssignmentParams("@param_ApprovedBy") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	''' <summary>
	''' The Byte setter takes only 0 to 255. A caller converting a wider number before assigning
	''' gets the overflow at its own conversion, not here.
	''' </summary>
	Public Property TransactionValidity() As Byte
		Get
			If Not (IsAffected) Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = Value
					DirtyFields("TransactionValidity") = "TransactionValidity"
					AssignmentParams("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property RateMode() As Byte
		Get
			If Not (IsAffected) Then
				Return m_RateMode
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_RateMode") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("RateMode")
				Else
					m_RateMode = Value
					DirtyFields("RateMode") = "RateMode"
					AssignmentParams("@param_RateMode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	''' <summary>
	''' LessPercentage, DiscAmt and OverallDisc are plain Double values. No discount is applied or
	''' recalculated when any of them changes.
	''' </summary>
	Public Property LessPercentage() As Double
		Get
			If Not (IsAffected) Then
				Return m_LessPercentage
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_LessPercentage") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("LessPercentage")
				Else
					m_LessPercentage = Value
					DirtyFields("LessPercentage") = "LessPercentage"
					AssignmentParams("@param_LessPercentage") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property DiscAmt() As Double
		Get
			If Not (IsAffected) Then
				Return m_DiscAmt
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_DiscAmt") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("DiscAmt")
				Else
					m_DiscAmt = Value
					DirtyFields("DiscAmt") = "DiscAmt"
					AssignmentParams("@param_DiscAmt") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property OverallDisc() As Double
		Get
			If Not (IsAffected) Then
				Return m_OverallDisc
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_OverallDisc") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("OverallDisc")
				Else
					m_OverallDisc = Value
					DirtyFields("OverallDisc") = "OverallDisc"
					AssignmentParams("@param_OverallDisc") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property ReferenceNumber() As String
		Get
			If Not (IsAffected) Then
				Return m_ReferenceNumber
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("ReferenceNumber")
				Else
					m_ReferenceNumber = Value
					DirtyFields("ReferenceNumber") = "ReferenceNumber"
					AssignmentParams("@param_ReferenceNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property ReferenceDate() As Date
		Get
			If Not (IsAffected) Then
				Return m_ReferenceDate
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("ReferenceDate")
				Else
					m_ReferenceDate = Value
					DirtyFields("ReferenceDate") = "ReferenceDate"
					AssignmentParams("@param_ReferenceDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property TerminalNumber() As Integer
		Get
			If Not (IsAffected) Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("TerminalNumber")
				Else
					m_TerminalNumber = Value
					DirtyFields("TerminalNumber") = "TerminalNumber"
					AssignmentParams("@param_TerminalNumber") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	''' <summary>
	''' Assigning CancellationDate marks only that column dirty. CancelledUser must be set
	''' separately if both should be written.
	''' </summary>
	Public Property CancellationDate() As Date
		Get
			If Not (IsAffected) Then
				Return m_CancellationDate
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Date)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_CancellationDate") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("CancellationDate")
				Else
					m_CancellationDate = Value
					DirtyFields("CancellationDate") = "CancellationDate"
					AssignmentParams("@param_CancellationDate") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property CancelledUser() As String
		Get
			If Not (IsAffected) Then
				Return m_CancelledUser
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_CancelledUser") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("CancelledUser")
				Else
					m_CancelledUser = Value
					DirtyFields("CancelledUser") = "CancelledUser"
					AssignmentParams("@param_CancelledUser") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	''' <summary>
	''' PrintCount is a plain Integer property. Nothing here increments it, so a caller must read
	''' it, add one and assign it back.
	''' </summary>
	Public Property PrintCount() As Integer
		Get
			If Not (IsAffected) Then
				Return m_PrintCount
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_PrintCount") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("PrintCount")
				Else
					m_PrintCount = Value
					DirtyFields("PrintCount") = "PrintCount"
					AssignmentParams("@param_PrintCount") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property
	Public Property SalesManCode() As Integer
		Get
			If Not (IsAffected) Then
				Return m_SalesManCode
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not (IsAffected) Then
				If ExpressionParams.ContainsKey("@param_SalesManCode") Then
					'The respective field is already in use under with an expression
					Throw New ExpressionFoundException("SalesManCode")
				Else
					m_SalesManCode = Value
					DirtyFields("SalesManCode") = "SalesManCode"
					AssignmentParams("@param_SalesManCode") = Value
				End If
			Else
				Throw New NoCurrentCustomerAckHeaderException()
			End If
		End Set
	End Property

	'Constructors
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' The base constructor runs first, then Table is set. Any base logic that runs during
		' construction therefore sees Table before this assignment.
		MyBase.New(Connection, Transaction)
		' The table name is fixed here for every subclass that uses this constructor. Changing it
		' changes which table the base class works with.
		Table = "CustomerAckHeader"
	End Sub
	''' <summary>
	''' Condition, Transaction and IsLockRequired are passed straight to GenericWrapper.
	''' IsLockRequired defaults to False when omitted.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Table is set after the base constructor returns, the same way as in the other
		' constructor, so both paths end with the same table name.
		Table = "CustomerAckHeader"
	End Sub

	''' <summary>
	''' Only the reader's current row is read, so the caller must already have moved to a row, for
	''' example with Read returning True. The method never touches DirtyFields or AssignmentParams,
	''' so loaded values do not count as changes. Every column is found by name, so a result set
	''' missing any of these columns makes GetOrdinal fail.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try

			' GetOrdinal is called twice per column, once for the NULL test and once for the
			' value. A NULL column leaves the field unchanged, so on a reused object it keeps
			' whatever value it held before.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
			' CStr turns the column value into text. Because NULLs are skipped first, m_TransNo
			' keeps its earlier value rather than becoming Nothing for a NULL column.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then m_SeriesTransId = CInt(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then m_AckNumber = CInt(Reader.GetValue(Reader.GetOrdinal("AckNumber")))
			' CDate converts the stored value to a Date. A DateTime column passes through, while a
			' value that cannot be read as a date throws here.
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then m_AckDate = CDate(Reader.GetValue(Reader.GetOrdinal("AckDate")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then m_AckTime = CDate(Reader.GetValue(Reader.GetOrdinal("AckTime")))
			' CDbl converts numeric columns to Double. A decimal value such as 0.1 may then become
			' the nearest binary fraction rather than an exact value.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then m_Quantity = CDbl(Reader.GetValue(Reader.GetOrdinal("Quantity")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then m_AcceptedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("AcceptedQty")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then m_RejectedQty = CDbl(Reader.GetValue(Reader.GetOrdinal("RejectedQty")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then m_FreeQty = CDbl(Reader.GetValue(Reader.GetOrdinal("FreeQty")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then m_VatAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("VatAmount")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then m_TotalAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then m_ApprovedBy = CStr(Reader.GetValue(Reader.GetOrdinal("ApprovedBy")))
			' CByte rounds to the nearest whole number with halves going to the even number, then
			' requires 0 to 255. For example, 2.5 becomes 2, 3.5 becomes 4, and 256 throws
			' OverflowException.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CByte(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("RateMode")) Then m_RateMode = CByte(Reader.GetValue(Reader.GetOrdinal("RateMode")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then m_LessPercentage = CDbl(Reader.GetValue(Reader.GetOrdinal("LessPercentage")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then m_DiscAmt = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscAmt")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) Then m_OverallDisc = CDbl(Reader.GetValue(Reader.GetOrdinal("OverallDisc")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then m_ReferenceNumber = CStr(Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then m_ReferenceDate = CDate(Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
			' CInt rounds the same way, so a decimal 7.5 stored in TerminalNumber loads as 8 and
			' 6.5 loads as 6.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) Then m_CancellationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CancellationDate")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
			If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then m_PrintCount = CInt(Reader.GetValue(Reader.GetOrdinal("PrintCount")))
			' SalesManCode is the last column read. A failure on any earlier column skips it and
			' every column after the failing one.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then m_SalesManCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesManCode")))
		Catch ex As Exception
			' Any failure, whether a missing column, a bad cast or an overflow, reaches the
			' caller. Fields assigned before the failing column keep their new values, so the
			' object can be left partly loaded.
			Throw ex
		End Try
	End Sub

End Class
