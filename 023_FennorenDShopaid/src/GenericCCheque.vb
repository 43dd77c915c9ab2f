' Holds one row of the CCheques table as typed private fields on top of GenericWrapper, and
' records edits in the shared DirtyFields and AssignmentParams collections. Both constructors hand
' the connection and optional transaction to the base and then set the table name. Each property
' setter first checks IsAffected and ExpressionParams. It then stores the value, marks the field
' in DirtyFields and puts the value in AssignmentParams under "@param_" plus the property name.
' SetFieldValuesToFieldMembers fills the fields straight from a data reader without marking
' anything dirty, so loaded values do not appear as edits.
Imports Fennoren
Imports Fennoren.WSWinDBStringCheck


''' <summary>
''' Serializable lets the backing fields below travel with the object when it is serialized;
''' MustInherit means only a derived class can be created, which is also why both constructors are
''' Protected.
''' </summary>
<Serializable()> Public MustInherit Class GenericCCheque
	Inherits GenericWrapper

#Region " Constructors "

	''' <summary>
	''' Builds a wrapper bound to a connection with no row condition; the transaction defaults to
	''' Nothing, and what happens to either is decided by GenericWrapper.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned only after MyBase.New has returned, so code running inside the base
		' constructor sees whatever Table held before; every later call, including the error text
		' in SetFieldValuesToFieldMembers, sees "CCheques".
		Table = "CCheques"
	End Sub

	''' <summary>
	''' Passes the condition string and the lock flag (False unless given) through to the base
	''' unchanged; this class adds only the table name.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "CCheques"
	End Sub

#End Region

#Region " Field Members "
	''' <summary>
	''' Backing fields, one per CCheques column of the same name. They are written only by the
	''' setters and by SetFieldValuesToFieldMembers. A field that is never set keeps its type
	''' default: Nothing for String, 0 for numbers, and 1/1/0001 for Date.
	''' </summary>
	Private m_ReceiptNumber As String
	Private m_ReceiptDate As Date
	''' <summary>
	''' Byte holds only 0 to 255, so a larger column value makes the load in
	''' SetFieldValuesToFieldMembers fail instead of wrapping.
	''' </summary>
	Private m_SeriesTransId As Byte
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_CustomerCode As Integer
	Private m_ChequeNumber As String
	Private m_ChequeDate As Date
	Private m_IssuingBankCode As String
	Private m_IssuingBankPincode As String
	Private m_IssuingBankStation As String
	Private m_CollectingBank As String
	Private m_ChequePresentedDate As Date
	Private m_ChequecCollectedDate As Date
	Private m_CollectionStatus As String
	Private m_TransactionValidity As Byte
	Private m_ChequeAmount As Double
	Private m_WithdrawnDate As Date
	Private m_IssuingBankName As String
	Private m_CollectionSmanCode As Integer
	Private m_CollectingBankCode As Integer
	Private m_AdvanceCheque As Byte
	Private m_ReconcileNo As Integer
	Private m_ReconcileDate As Date
	Private m_ChequeProcessMethod As Byte
	Private m_WithdrawnUser As String
	Private m_CancelledDate As Date
	Private m_CancelledUser As String
	Private m_ReceiptUser As String
	Private m_BankCharges As Double
#End Region

#Region " Properties "

''' <summary>
''' Each property follows this pattern. The getter refuses to read while IsAffected is True. The
''' setter refuses then too, and also when the matching parameter already sits in ExpressionParams,
''' so a column bound to an expression cannot also receive a plain value.
''' </summary>
Public Property ReceiptNumber() As String
	Get
		' The field is readable only while IsAffected is False; otherwise
		' NoCurrentCChequeException is thrown instead of returning the field.
		If IsAffected = False Then
			Return m_ReceiptNumber
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		' The IsAffected test runs first, so when both conditions hold the caller gets
		' NoCurrentCChequeException, not ExpressionFoundException.
		If IsAffected = False Then
			' The key is "@param_" followed by the exact property name, and the same string is the
			' AssignmentParams key below, so renaming a property means changing both keys
			' together.
			If ExpressionParams.ContainsKey("@param_ReceiptNumber") Then
				' The throw happens before any state changes, so the field and both dictionaries
				' are left as they were.
				Throw New ExpressionFoundException("ReceiptNumber")
			Else
				m_ReceiptNumber = Value
		' DirtyFields is keyed by field name, so setting the same property twice leaves a single
		' entry whose value is the name again.
		DirtyFields("ReceiptNumber") = "ReceiptNumber"
			' In this setter the field and this parameter are written together, so the value in
			' m_ReceiptNumber and the one queued under "@param_ReceiptNumber" stay equal.
			AssignmentParams("@param_ReceiptNumber") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' A Date setter cannot pass a database null: assigning Nothing gives 1/1/0001, which is then
''' stored and queued as an ordinary date.
''' </summary>
Public Property ReceiptDate() As Date
	Get
		If IsAffected = False Then
			Return m_ReceiptDate
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Date)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ReceiptDate") Then
				Throw New ExpressionFoundException("ReceiptDate")
			Else
				m_ReceiptDate = Value
		DirtyFields("ReceiptDate") = "ReceiptDate"
			AssignmentParams("@param_ReceiptDate") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' The value is a Byte, so a caller converting from Integer must stay within 0 to 255, or its own
''' conversion fails before this setter runs.
''' </summary>
Public Property SeriesTransId() As Byte
	Get
		If IsAffected = False Then
			Return m_SeriesTransId
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Byte)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
				Throw New ExpressionFoundException("SeriesTransId")
			Else
				m_SeriesTransId = Value
		DirtyFields("SeriesTransId") = "SeriesTransId"
			AssignmentParams("@param_SeriesTransId") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' Nothing and empty strings are accepted and queued as they are; no length or content check is
''' made here.
''' </summary>
Public Property SeriesName() As String
	Get
		If IsAffected = False Then
			Return m_SeriesName
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_SeriesName") Then
				Throw New ExpressionFoundException("SeriesName")
			Else
				m_SeriesName = Value
		DirtyFields("SeriesName") = "SeriesName"
			AssignmentParams("@param_SeriesName") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property TransNo() As String
	Get
		If IsAffected = False Then
			Return m_TransNo
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_TransNo") Then
				Throw New ExpressionFoundException("TransNo")
			Else
				m_TransNo = Value
		DirtyFields("TransNo") = "TransNo"
			AssignmentParams("@param_TransNo") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' A code of 0 and an unset code look the same through the getter; only the DirtyFields entry shows
''' that the setter ran.
''' </summary>
Public Property CustomerCode() As Integer
	Get
		If IsAffected = False Then
			Return m_CustomerCode
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Integer)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_CustomerCode") Then
				Throw New ExpressionFoundException("CustomerCode")
			Else
				m_CustomerCode = Value
		DirtyFields("CustomerCode") = "CustomerCode"
			AssignmentParams("@param_CustomerCode") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' Kept as a String, so leading zeros or letters in the number survive unchanged.
''' </summary>
Public Property ChequeNumber() As String
	Get
		If IsAffected = False Then
			Return m_ChequeNumber
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ChequeNumber") Then
				Throw New ExpressionFoundException("ChequeNumber")
			Else
				m_ChequeNumber = Value
		DirtyFields("ChequeNumber") = "ChequeNumber"
			AssignmentParams("@param_ChequeNumber") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property ChequeDate() As Date
	Get
		If IsAffected = False Then
			Return m_ChequeDate
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Date)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ChequeDate") Then
				Throw New ExpressionFoundException("ChequeDate")
			Else
				m_ChequeDate = Value
		DirtyFields("ChequeDate") = "ChequeDate"
			AssignmentParams("@param_ChequeDate") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property IssuingBankCode() As String
	Get
		If IsAffected = False Then
			Return m_IssuingBankCode
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_IssuingBankCode") Then
				Throw New ExpressionFoundException("IssuingBankCode")
			Else
				m_IssuingBankCode = Value
		DirtyFields("IssuingBankCode") = "IssuingBankCode"
			AssignmentParams("@param_IssuingBankCode") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property IssuingBankPincode() As String
	Get
		If IsAffected = False Then
			Return m_IssuingBankPincode
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_IssuingBankPincode") Then
				Throw New ExpressionFoundException("IssuingBankPincode")
			Else
				m_IssuingBankPincode = Value
		DirtyFields("IssuingBankPincode") = "IssuingBankPincode"
			AssignmentParams("@param_IssuingBankPincode") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property IssuingBankStation() As String
	Get
		If IsAffected = False Then
			Return m_IssuingBankStation
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_IssuingBankStation") Then
				Throw New ExpressionFoundException("IssuingBankStation")
			Else
				m_IssuingBankStation = Value
		DirtyFields("IssuingBankStation") = "IssuingBankStation"
			AssignmentParams("@param_IssuingBankStation") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property CollectingBank() As String
	Get
		If IsAffected = False Then
			Return m_CollectingBank
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_CollectingBank") Then
				Throw New ExpressionFoundException("CollectingBank")
			Else
				m_CollectingBank = Value
		DirtyFields("CollectingBank") = "CollectingBank"
			AssignmentParams("@param_CollectingBank") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property ChequePresentedDate() As Date
	Get
		If IsAffected = False Then
			Return m_ChequePresentedDate
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Date)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ChequePresentedDate") Then
				Throw New ExpressionFoundException("ChequePresentedDate")
			Else
				m_ChequePresentedDate = Value
		DirtyFields("ChequePresentedDate") = "ChequePresentedDate"
			AssignmentParams("@param_ChequePresentedDate") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' The property, field, parameter key and reader column all use the spelling ChequecCollectedDate,
''' so they match one another and must be changed together.
''' </summary>
Public Property ChequecCollectedDate() As Date
	Get
		If IsAffected = False Then
			Return m_ChequecCollectedDate
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Date)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ChequecCollectedDate") Then
				Throw New ExpressionFoundException("ChequecCollectedDate")
			Else
				m_ChequecCollectedDate = Value
		DirtyFields("ChequecCollectedDate") = "ChequecCollectedDate"
			AssignmentParams("@param_ChequecCollectedDate") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property CollectionStatus() As String
	Get
		If IsAffected = False Then
			Return m_CollectionStatus
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_CollectionStatus") Then
				Throw New ExpressionFoundException("CollectionStatus")
			Else
				m_CollectionStatus = Value
		DirtyFields("CollectionStatus") = "CollectionStatus"
			AssignmentParams("@param_CollectionStatus") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' Stored as a raw Byte; no set of allowed values is enforced here.
''' </summary>
Public Property TransactionValidity() As Byte
	Get
		If IsAffected = False Then
			Return m_TransactionValidity
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Byte)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
				Throw New ExpressionFoundException("TransactionValidity")
			Else
				m_TransactionValidity = Value
		DirtyFields("TransactionValidity") = "TransactionValidity"
			AssignmentParams("@param_TransactionValidity") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property ChequeAmount() As Double
	Get
		If IsAffected = False Then
			Return m_ChequeAmount
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Double)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ChequeAmount") Then
				Throw New ExpressionFoundException("ChequeAmount")
			Else
				m_ChequeAmount = Value
		DirtyFields("ChequeAmount") = "ChequeAmount"
			AssignmentParams("@param_ChequeAmount") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property WithdrawnDate() As Date
	Get
		If IsAffected = False Then
			Return m_WithdrawnDate
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Date)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_WithdrawnDate") Then
				Throw New ExpressionFoundException("WithdrawnDate")
			Else
				m_WithdrawnDate = Value
		DirtyFields("WithdrawnDate") = "WithdrawnDate"
			AssignmentParams("@param_WithdrawnDate") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property IssuingBankName() As String
	Get
		If IsAffected = False Then
			Return m_IssuingBankName
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_IssuingBankName") Then
				Throw New ExpressionFoundException("IssuingBankName")
			Else
				m_IssuingBankName = Value
		DirtyFields("IssuingBankName") = "IssuingBankName"
			AssignmentParams("@param_IssuingBankName") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property CollectionSmanCode() As Integer
	Get
		If IsAffected = False Then
			Return m_CollectionSmanCode
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Integer)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_CollectionSmanCode") Then
				Throw New ExpressionFoundException("CollectionSmanCode")
			Else
				m_CollectionSmanCode = Value
		DirtyFields("CollectionSmanCode") = "CollectionSmanCode"
			AssignmentParams("@param_CollectionSmanCode") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' Unlike IssuingBankCode, which is a String, this code is an Integer, and the reader converts its
''' column to Integer accordingly.
''' </summary>
Public Property CollectingBankCode() As Integer
	Get
		If IsAffected = False Then
			Return m_CollectingBankCode
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Integer)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_CollectingBankCode") Then
				Throw New ExpressionFoundException("CollectingBankCode")
			Else
				m_CollectingBankCode = Value
		DirtyFields("CollectingBankCode") = "CollectingBankCode"
			AssignmentParams("@param_CollectingBankCode") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' Any Byte is accepted, not only 0 or 1.
''' </summary>
Public Property AdvanceCheque() As Byte
	Get
		If IsAffected = False Then
			Return m_AdvanceCheque
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Byte)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_AdvanceCheque") Then
				Throw New ExpressionFoundException("AdvanceCheque")
			Else
				m_AdvanceCheque = Value
		DirtyFields("AdvanceCheque") = "AdvanceCheque"
			AssignmentParams("@param_AdvanceCheque") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property ReconcileNo() As Integer
	Get
		If IsAffected = False Then
			Return m_ReconcileNo
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Integer)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ReconcileNo") Then
				Throw New ExpressionFoundException("ReconcileNo")
			Else
				m_ReconcileNo = Value
		DirtyFields("ReconcileNo") = "ReconcileNo"
			AssignmentParams("@param_ReconcileNo") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property ReconcileDate() As Date
	Get
		If IsAffected = False Then
			Return m_ReconcileDate
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Date)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ReconcileDate") Then
				Throw New ExpressionFoundException("ReconcileDate")
			Else
				m_ReconcileDate = Value
		DirtyFields("ReconcileDate") = "ReconcileDate"
			AssignmentParams("@param_ReconcileDate") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property ChequeProcessMethod() As Byte
	Get
		If IsAffected = False Then
			Return m_ChequeProcessMethod
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Byte)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ChequeProcessMethod") Then
				Throw New ExpressionFoundException("ChequeProcessMethod")
			Else
				m_ChequeProcessMethod = Value
		DirtyFields("ChequeProcessMethod") = "ChequeProcessMethod"
			AssignmentParams("@param_ChequeProcessMethod") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property WithdrawnUser() As String
	Get
		If IsAffected = False Then
			Return m_WithdrawnUser
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_WithdrawnUser") Then
				Throw New ExpressionFoundException("WithdrawnUser")
			Else
				m_WithdrawnUser = Value
		DirtyFields("WithdrawnUser") = "WithdrawnUser"
			AssignmentParams("@param_WithdrawnUser") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property CancelledDate() As Date
	Get
		If IsAffected = False Then
			Return m_CancelledDate
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Date)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_CancelledDate") Then
				Throw New ExpressionFoundException("CancelledDate")
			Else
				m_CancelledDate = Value
		DirtyFields("CancelledDate") = "CancelledDate"
			AssignmentParams("@param_CancelledDate") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property CancelledUser() As String
	Get
		If IsAffected = False Then
			Return m_CancelledUser
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_CancelledUser") Then
				Throw New ExpressionFoundException("CancelledUser")
			Else
				m_CancelledUser = Value
		DirtyFields("CancelledUser") = "CancelledUser"
			AssignmentParams("@param_CancelledUser") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

Public Property ReceiptUser() As String
	Get
		If IsAffected = False Then
			Return m_ReceiptUser
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As String)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_ReceiptUser") Then
				Throw New ExpressionFoundException("ReceiptUser")
			Else
				m_ReceiptUser = Value
		DirtyFields("ReceiptUser") = "ReceiptUser"
			AssignmentParams("@param_ReceiptUser") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

''' <summary>
''' A Double like ChequeAmount; any value, including a negative one, is accepted without checks.
''' </summary>
Public Property BankCharges() As Double
	Get
		If IsAffected = False Then
			Return m_BankCharges
		Else
			Throw New NoCurrentCChequeException
		End If
	End Get
	Set(ByVal Value As Double)
		If IsAffected = False Then
			If ExpressionParams.ContainsKey("@param_BankCharges") Then
				Throw New ExpressionFoundException("BankCharges")
			Else
				m_BankCharges = Value
		DirtyFields("BankCharges") = "BankCharges"
			AssignmentParams("@param_BankCharges") = Value
			End If
		Else
			Throw New NoCurrentCChequeException
		End If
	End Set
End Property

#End Region

#Region " Implemented Field Assignments "
	''' <summary>
	''' Copies the reader's current row into the backing fields, finding each column by name, so
	''' Reader must already be positioned on a row. It writes the fields directly and bypasses the
	''' setters. As a result IsAffected and ExpressionParams are not checked, and DirtyFields and
	''' AssignmentParams stay untouched. Being Protected Overridable, it can be replaced or extended
	''' by a derived class.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' A NULL column leaves its field unchanged. On a fresh object that means the type
			' default; on an object loaded before, the field keeps the earlier row's value.
			If Reader.IsDBNull(Reader.GetOrdinal("ReceiptNumber")) = False Then
			' CType on the boxed column value does a runtime conversion. A numeric column read
			' into a String field becomes its text, while a value that cannot be converted throws
			' and ends up in the general Catch.
			m_ReceiptNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptNumber")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ReceiptDate")) = False Then
			m_ReceiptDate = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) = False Then
			' A SeriesTransId of 300, for example, raises OverflowException here. The general
			' Catch passes it on after closing the reader, and fields assigned earlier in this
			' method keep their new values.
			m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
			m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then
			m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
			m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChequeNumber")) = False Then
			m_ChequeNumber = CType(Reader.GetValue(Reader.GetOrdinal("ChequeNumber")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) = False Then
			m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IssuingBankCode")) = False Then
			m_IssuingBankCode = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankCode")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IssuingBankPincode")) = False Then
			m_IssuingBankPincode = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankPincode")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IssuingBankStation")) = False Then
			m_IssuingBankStation = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankStation")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) = False Then
			m_CollectingBank = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBank")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChequePresentedDate")) = False Then
			m_ChequePresentedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequePresentedDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChequecCollectedDate")) = False Then
			m_ChequecCollectedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequecCollectedDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CollectionStatus")) = False Then
			m_CollectionStatus = CType(Reader.GetValue(Reader.GetOrdinal("CollectionStatus")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
			m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Byte)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount")) = False Then
			' Any numeric column type is converted to Double here, so the database column need not
			' be a floating-point type.
			m_ChequeAmount = CType(Reader.GetValue(Reader.GetOrdinal("ChequeAmount")), Double)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("WithdrawnDate")) = False Then
			m_WithdrawnDate = CType(Reader.GetValue(Reader.GetOrdinal("WithdrawnDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IssuingBankName")) = False Then
			m_IssuingBankName = CType(Reader.GetValue(Reader.GetOrdinal("IssuingBankName")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CollectionSmanCode")) = False Then
			m_CollectionSmanCode = CType(Reader.GetValue(Reader.GetOrdinal("CollectionSmanCode")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CollectingBankCode")) = False Then
			m_CollectingBankCode = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBankCode")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("AdvanceCheque")) = False Then
			m_AdvanceCheque = CType(Reader.GetValue(Reader.GetOrdinal("AdvanceCheque")), Byte)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ReconcileNo")) = False Then
			m_ReconcileNo = CType(Reader.GetValue(Reader.GetOrdinal("ReconcileNo")), Integer)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ReconcileDate")) = False Then
			m_ReconcileDate = CType(Reader.GetValue(Reader.GetOrdinal("ReconcileDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ChequeProcessMethod")) = False Then
			m_ChequeProcessMethod = CType(Reader.GetValue(Reader.GetOrdinal("ChequeProcessMethod")), Byte)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("WithdrawnUser")) = False Then
			m_WithdrawnUser = CType(Reader.GetValue(Reader.GetOrdinal("WithdrawnUser")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) = False Then
			m_CancelledDate = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDate")), Date)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) = False Then
			m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ReceiptUser")) = False Then
			m_ReceiptUser = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptUser")), String)
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("BankCharges")) = False Then
			m_BankCharges = CType(Reader.GetValue(Reader.GetOrdinal("BankCharges")), Double)
			End If
		Catch IndexError As System.IndexOutOfRangeException
			' The reader is closed before the error propagates, so a failed load does not leave it
			' open; the caller cannot read further rows from it afterwards.
			Reader.Close()
			' IDataRecord.GetOrdinal throws IndexOutOfRangeException for an unknown column name. A
			' column missing from the query therefore becomes an ApplicationException carrying the
			' caught message and the current Table value, and later columns are not read.
			Throw New System.ApplicationException("The Field " + IndexError.Message + " does not exist in table " + Table)
		Catch gen_ex As Exception
			' Any other failure, such as a conversion overflow, also closes the reader and is then
			' thrown on to the caller.
			Reader.Close()
			Throw gen_ex
		End Try
	End Sub
#End Region
End Class
