' Holds one SupplierAckHeader row as typed members and turns each property assignment into
' change-tracking entries on collections inherited from Fennoren.GenericWrapper. Every getter and
' setter first checks the inherited IsAffected flag and throws NoCurrentSupplierAckHeaderException
' when it is True. A setter refuses a value for a field that already has an "@param_" entry in
' ExpressionParams. Otherwise it stores the value, records the field name in DirtyFields and puts
' the value in AssignmentParams under that key. SetFieldValuesToFieldMembers fills the members
' straight from a data reader and bypasses the setters, so loaded values create no tracking
' entries.
Imports System.data.oleDb
Imports System.data.SqlClient
Imports System.Xml.Serialization
Imports System.String
''' <summary>
''' Declared MustInherit, so only a subclass can be created, and the constructors are Protected to
''' match. The Serializable attribute lets binary serialization include the private backing fields
''' below.
''' </summary>
<Serializable()> Public MustInherit Class GenericSupplierAckHeader
    Inherits Fennoren.GenericWrapper
#Region "Class Member Declarations"
''' <summary>
''' Each backing field holds the last value loaded from a reader or assigned through a setter. A
''' column read as DBNull leaves the field at its earlier value, which on a fresh object is Nothing
''' for strings, 0 for numbers, False for the Boolean and DateTime.MinValue for dates.
''' </summary>
Private m_SupplierCode As String
Private m_TransNo As String
Private m_SeriesTransId As Integer
Private m_SeriesName As String
Private m_AckNumber As Integer
''' <summary>
''' AckDate and AckTime are separate Date members filled from separate columns, and nothing in this
''' class combines them.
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
''' Byte, so only 0 through 255 can be held; a larger column value fails conversion when the reader
''' is loaded.
''' </summary>
Private m_TransactionValidity As Byte
''' <summary>
''' Also Byte, with the same 0 to 255 range as m_TransactionValidity.
''' </summary>
Private m_Ratemode As Byte
Private m_LessPercentage As Double
Private m_DiscAmt As Double
Private m_OverallDisc As Double
Private m_ReferenceNumber As String
Private m_ReferenceDate As Date
Private m_TerminalNumber As Integer
Private m_CancellationDate As Date
Private m_CancelledUser As String
Private m_PrintCount As Integer
Private m_AckMode As Integer
Private m_ClaimFromDate As Date
Private m_ClaimToDate As Date
Private m_AdjustedValue As Double
Private m_Balance As Double
Private m_ExcessShortage As Double
Private m_Remarks As String
''' <summary>
''' Single rather than Double, so a value from a wider numeric column keeps only about seven
''' significant digits.
''' </summary>
Private m_ROD As Single
Private m_DivisionCode As String
''' <summary>
''' On a fresh object this stays False when the column is DBNull, so a null and a stored False
''' cannot be told apart after loading.
''' </summary>
Private m_IsPendingExists As Boolean
#End Region
#Region "Properties"
Public Property SupplierCode() As String
Get
' When IsAffected is True the getter throws instead of returning the member, even though
' m_SupplierCode still holds its last value.
If Not IsAffected Then
	Return m_SupplierCode
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	' A field that already has an entry in ExpressionParams cannot also take a plain value. The
	' exception names the field and nothing is changed, so the member, DirtyFields and
	' AssignmentParams keep their previous contents.
	If ExpressionParams.ContainsKey("@param_SupplierCode") Then
		Throw New ExpressionFoundException("SupplierCode")
	Else
		' Example: assigning "S01" sets m_SupplierCode to "S01", DirtyFields("SupplierCode") to
		' "SupplierCode" and AssignmentParams("@param_SupplierCode") to "S01". Assigning again
		' writes the same keys a second time.
		m_SupplierCode = Value
		' The entry's value is the field name itself, so it only marks the field as changed.
		' Assigning the value the member already holds still marks it.
		DirtyFields("SupplierCode") = "SupplierCode"
		' AssignmentParams uses the same "@param_" key that ExpressionParams was checked against,
		' so both collections share one key scheme per field.
		AssignmentParams.Item("@param_SupplierCode") = Value
	End If
Else
	' Setting while IsAffected is True throws before any member or collection is touched.
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property TransNo() As String
Get
If Not IsAffected Then
	Return m_TransNo
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_TransNo") Then
		Throw New ExpressionFoundException("TransNo")
	Else
		m_TransNo = Value
		DirtyFields("TransNo") = "TransNo"
		AssignmentParams.Item("@param_TransNo") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Integer property. Assigning Nothing gives 0, which is then stored and marked dirty like any
''' other value.
''' </summary>
Public Property SeriesTransId() As Integer
Get
If Not IsAffected Then
	Return m_SeriesTransId
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Integer)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_SeriesTransId") Then
		Throw New ExpressionFoundException("SeriesTransId")
	Else
		m_SeriesTransId = Value
		DirtyFields("SeriesTransId") = "SeriesTransId"
		AssignmentParams.Item("@param_SeriesTransId") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property SeriesName() As String
Get
If Not IsAffected Then
	Return m_SeriesName
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_SeriesName") Then
		Throw New ExpressionFoundException("SeriesName")
	Else
		m_SeriesName = Value
		DirtyFields("SeriesName") = "SeriesName"
		AssignmentParams.Item("@param_SeriesName") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property AckNumber() As Integer
Get
If Not IsAffected Then
	Return m_AckNumber
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Integer)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_AckNumber") Then
		Throw New ExpressionFoundException("AckNumber")
	Else
		m_AckNumber = Value
		DirtyFields("AckNumber") = "AckNumber"
		AssignmentParams.Item("@param_AckNumber") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Date property. The whole value, time part included, goes to AssignmentParams unchanged.
''' </summary>
Public Property AckDate() As Date
Get
If Not IsAffected Then
	Return m_AckDate
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Date)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_AckDate") Then
		Throw New ExpressionFoundException("AckDate")
	Else
		m_AckDate = Value
		DirtyFields("AckDate") = "AckDate"
		AssignmentParams.Item("@param_AckDate") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Also a full Date. The setter does not strip the date part, so a value meant as a time carries
''' whatever date portion the caller passes.
''' </summary>
Public Property AckTime() As Date
Get
If Not IsAffected Then
	Return m_AckTime
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Date)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_AckTime") Then
		Throw New ExpressionFoundException("AckTime")
	Else
		m_AckTime = Value
		DirtyFields("AckTime") = "AckTime"
		AssignmentParams.Item("@param_AckTime") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Double property. The setter accepts any Double, including negative values.
''' </summary>
Public Property Quantity() As Double
Get
If Not IsAffected Then
	Return m_Quantity
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_Quantity") Then
		Throw New ExpressionFoundException("Quantity")
	Else
		m_Quantity = Value
		DirtyFields("Quantity") = "Quantity"
		AssignmentParams.Item("@param_Quantity") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' No check ties AcceptedQty, RejectedQty and FreeQty to Quantity. Each setter accepts any Double
''' on its own.
''' </summary>
Public Property AcceptedQty() As Double
Get
If Not IsAffected Then
	Return m_AcceptedQty
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_AcceptedQty") Then
		Throw New ExpressionFoundException("AcceptedQty")
	Else
		m_AcceptedQty = Value
		DirtyFields("AcceptedQty") = "AcceptedQty"
		AssignmentParams.Item("@param_AcceptedQty") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property RejectedQty() As Double
Get
If Not IsAffected Then
	Return m_RejectedQty
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_RejectedQty") Then
		Throw New ExpressionFoundException("RejectedQty")
	Else
		m_RejectedQty = Value
		DirtyFields("RejectedQty") = "RejectedQty"
		AssignmentParams.Item("@param_RejectedQty") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property FreeQty() As Double
Get
If Not IsAffected Then
	Return m_FreeQty
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_FreeQty") Then
		Throw New ExpressionFoundException("FreeQty")
	Else
		m_FreeQty = Value
		DirtyFields("FreeQty") = "FreeQty"
		AssignmentParams.Item("@param_FreeQty") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' GrossAmount, VatAmount and TotalAmount are set independently, so changing one does not recompute
''' the others. For example, setting GrossAmount to 100 leaves TotalAmount at its previous value.
''' </summary>
Public Property GrossAmount() As Double
Get
If Not IsAffected Then
	Return m_GrossAmount
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_GrossAmount") Then
		Throw New ExpressionFoundException("GrossAmount")
	Else
		m_GrossAmount = Value
		DirtyFields("GrossAmount") = "GrossAmount"
		AssignmentParams.Item("@param_GrossAmount") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property VatAmount() As Double
Get
If Not IsAffected Then
	Return m_VatAmount
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_VatAmount") Then
		Throw New ExpressionFoundException("VatAmount")
	Else
		m_VatAmount = Value
		DirtyFields("VatAmount") = "VatAmount"
		AssignmentParams.Item("@param_VatAmount") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property TotalAmount() As Double
Get
If Not IsAffected Then
	Return m_TotalAmount
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_TotalAmount") Then
		Throw New ExpressionFoundException("TotalAmount")
	Else
		m_TotalAmount = Value
		DirtyFields("TotalAmount") = "TotalAmount"
		AssignmentParams.Item("@param_TotalAmount") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property UserName() As String
Get
If Not IsAffected Then
	Return m_UserName
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_UserName") Then
		Throw New ExpressionFoundException("UserName")
	Else
		m_UserName = Value
		DirtyFields("UserName") = "UserName"
		AssignmentParams.Item("@param_UserName") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property ApprovedBy() As String
Get
If Not IsAffected Then
	Return m_ApprovedBy
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_ApprovedBy") Then
		Throw New ExpressionFoundException("ApprovedBy")
	Else
		m_ApprovedBy = Value
		DirtyFields("ApprovedBy") = "ApprovedBy"
		AssignmentParams.Item("@param_ApprovedBy") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Byte property. A caller passing an Integer such as 256 fails in the implicit conversion to the
''' Byte parameter, before the setter body runs.
''' </summary>
Public Property TransactionValidity() As Byte
Get
If Not IsAffected Then
	Return m_TransactionValidity
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Byte)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
		Throw New ExpressionFoundException("TransactionValidity")
	Else
		m_TransactionValidity = Value
		DirtyFields("TransactionValidity") = "TransactionValidity"
		AssignmentParams.Item("@param_TransactionValidity") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Byte property with the same 0 to 255 limit as TransactionValidity.
''' </summary>
Public Property Ratemode() As Byte
Get
If Not IsAffected Then
	Return m_Ratemode
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Byte)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_Ratemode") Then
		Throw New ExpressionFoundException("Ratemode")
	Else
		m_Ratemode = Value
		DirtyFields("Ratemode") = "Ratemode"
		AssignmentParams.Item("@param_Ratemode") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Stored as given with no range enforced, so 150 or -5 is accepted and passed to AssignmentParams
''' as is.
''' </summary>
Public Property LessPercentage() As Double
Get
If Not IsAffected Then
	Return m_LessPercentage
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_LessPercentage") Then
		Throw New ExpressionFoundException("LessPercentage")
	Else
		m_LessPercentage = Value
		DirtyFields("LessPercentage") = "LessPercentage"
		AssignmentParams.Item("@param_LessPercentage") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property DiscAmt() As Double
Get
If Not IsAffected Then
	Return m_DiscAmt
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_DiscAmt") Then
		Throw New ExpressionFoundException("DiscAmt")
	Else
		m_DiscAmt = Value
		DirtyFields("DiscAmt") = "DiscAmt"
		AssignmentParams.Item("@param_DiscAmt") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property OverallDisc() As Double
Get
If Not IsAffected Then
	Return m_OverallDisc
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_OverallDisc") Then
		Throw New ExpressionFoundException("OverallDisc")
	Else
		m_OverallDisc = Value
		DirtyFields("OverallDisc") = "OverallDisc"
		AssignmentParams.Item("@param_OverallDisc") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property ReferenceNumber() As String
Get
If Not IsAffected Then
	Return m_ReferenceNumber
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_ReferenceNumber") Then
		Throw New ExpressionFoundException("ReferenceNumber")
	Else
		m_ReferenceNumber = Value
		DirtyFields("ReferenceNumber") = "ReferenceNumber"
		AssignmentParams.Item("@param_ReferenceNumber") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property ReferenceDate() As Date
Get
If Not IsAffected Then
	Return m_ReferenceDate
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Date)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_ReferenceDate") Then
		Throw New ExpressionFoundException("ReferenceDate")
	Else
		m_ReferenceDate = Value
		DirtyFields("ReferenceDate") = "ReferenceDate"
		AssignmentParams.Item("@param_ReferenceDate") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property TerminalNumber() As Integer
Get
If Not IsAffected Then
	Return m_TerminalNumber
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Integer)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
		Throw New ExpressionFoundException("TerminalNumber")
	Else
		m_TerminalNumber = Value
		DirtyFields("TerminalNumber") = "TerminalNumber"
		AssignmentParams.Item("@param_TerminalNumber") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Until it is set or loaded from a non-null column, this holds DateTime.MinValue, and the getter
''' returns it like any other date.
''' </summary>
Public Property CancellationDate() As Date
Get
If Not IsAffected Then
	Return m_CancellationDate
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Date)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_CancellationDate") Then
		Throw New ExpressionFoundException("CancellationDate")
	Else
		m_CancellationDate = Value
		DirtyFields("CancellationDate") = "CancellationDate"
		AssignmentParams.Item("@param_CancellationDate") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property CancelledUser() As String
Get
If Not IsAffected Then
	Return m_CancelledUser
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_CancelledUser") Then
		Throw New ExpressionFoundException("CancelledUser")
	Else
		m_CancelledUser = Value
		DirtyFields("CancelledUser") = "CancelledUser"
		AssignmentParams.Item("@param_CancelledUser") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' The setter takes an absolute count, so raising it means reading and assigning the value plus
''' one. For example, 2 becomes 3 and DirtyFields gains "PrintCount".
''' </summary>
Public Property PrintCount() As Integer
Get
If Not IsAffected Then
	Return m_PrintCount
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Integer)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_PrintCount") Then
		Throw New ExpressionFoundException("PrintCount")
	Else
		m_PrintCount = Value
		DirtyFields("PrintCount") = "PrintCount"
		AssignmentParams.Item("@param_PrintCount") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property AckMode() As Integer
Get
If Not IsAffected Then
	Return m_AckMode
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Integer)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_AckMode") Then
		Throw New ExpressionFoundException("AckMode")
	Else
		m_AckMode = Value
		DirtyFields("AckMode") = "AckMode"
		AssignmentParams.Item("@param_AckMode") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' No order is checked between ClaimFromDate and ClaimToDate. Either can be set first, and a
''' from-date later than the to-date is accepted.
''' </summary>
Public Property ClaimFromDate() As Date
Get
If Not IsAffected Then
	Return m_ClaimFromDate
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Date)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_ClaimFromDate") Then
		Throw New ExpressionFoundException("ClaimFromDate")
	Else
		m_ClaimFromDate = Value
		DirtyFields("ClaimFromDate") = "ClaimFromDate"
		AssignmentParams.Item("@param_ClaimFromDate") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property ClaimToDate() As Date
Get
If Not IsAffected Then
	Return m_ClaimToDate
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Date)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_ClaimToDate") Then
		Throw New ExpressionFoundException("ClaimToDate")
	Else
		m_ClaimToDate = Value
		DirtyFields("ClaimToDate") = "ClaimToDate"
		AssignmentParams.Item("@param_ClaimToDate") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property AdjustedValue() As Double
Get
If Not IsAffected Then
	Return m_AdjustedValue
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_AdjustedValue") Then
		Throw New ExpressionFoundException("AdjustedValue")
	Else
		m_AdjustedValue = Value
		DirtyFields("AdjustedValue") = "AdjustedValue"
		AssignmentParams.Item("@param_AdjustedValue") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Balance is stored, not derived; nothing here computes it from AdjustedValue or the amounts.
''' </summary>
Public Property Balance() As Double
Get
If Not IsAffected Then
	Return m_Balance
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_Balance") Then
		Throw New ExpressionFoundException("Balance")
	Else
		m_Balance = Value
		DirtyFields("Balance") = "Balance"
		AssignmentParams.Item("@param_Balance") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property ExcessShortage() As Double
Get
If Not IsAffected Then
	Return m_ExcessShortage
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Double)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_ExcessShortage") Then
		Throw New ExpressionFoundException("ExcessShortage")
	Else
		m_ExcessShortage = Value
		DirtyFields("ExcessShortage") = "ExcessShortage"
		AssignmentParams.Item("@param_ExcessShortage") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property Remarks() As String
Get
If Not IsAffected Then
	Return m_Remarks
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_Remarks") Then
		Throw New ExpressionFoundException("Remarks")
	Else
		m_Remarks = Value
		DirtyFields("Remarks") = "Remarks"
		AssignmentParams.Item("@param_Remarks") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Single property. A Double passed in is narrowed, so 1.23456789 is stored as roughly 1.2345679 in
''' both the member and AssignmentParams.
''' </summary>
Public Property ROD() As Single
Get
If Not IsAffected Then
	Return m_ROD
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Single)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_ROD") Then
		Throw New ExpressionFoundException("ROD")
	Else
		m_ROD = Value
		DirtyFields("ROD") = "ROD"
		AssignmentParams.Item("@param_ROD") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
Public Property DivisionCode() As String
Get
If Not IsAffected Then
	Return m_DivisionCode
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As String)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_DivisionCode") Then
		Throw New ExpressionFoundException("DivisionCode")
	Else
		m_DivisionCode = Value
		DirtyFields("DivisionCode") = "DivisionCode"
		AssignmentParams.Item("@param_DivisionCode") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
''' <summary>
''' Boolean property. Assigning False still marks the field dirty and stores False in
''' AssignmentParams.
''' </summary>
Public Property IsPendingExists() As Boolean
Get
If Not IsAffected Then
	Return m_IsPendingExists
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Get
Set(ByVal Value As Boolean)
If Not IsAffected Then
	If ExpressionParams.ContainsKey("@param_IsPendingExists") Then
		Throw New ExpressionFoundException("IsPendingExists")
	Else
		m_IsPendingExists = Value
		DirtyFields("IsPendingExists") = "IsPendingExists"
		AssignmentParams.Item("@param_IsPendingExists") = Value
	End If
Else
	Throw New NoCurrentSupplierAckHeaderException()
End If
End Set
End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Used when no condition is given. The connection and optional transaction go to the base
    ''' class unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' VB requires MyBase.New to be the first statement, so Table is set only after the base
        ' constructor has returned.
        Me.Table = "SupplierAckHeader"
    End Sub
    ''' <summary>
    ''' Passes the condition string, connection, optional transaction and lock flag to the base
    ''' constructor in that order; IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Sets the same table name as the other constructor, again after the base constructor
        ' returns.
        Me.Table = "SupplierAckHeader"
    End Sub
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Copies the current row of an already positioned reader into the backing fields by column
    ''' name. It writes the members directly, so no guard runs and DirtyFields and AssignmentParams
    ''' are left as they were. Every column named below must exist in the result set, in any
    ''' position.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' GetOrdinal is called once for the null test and again for the read. A DBNull column
            ' is skipped and leaves the member's earlier value, so a null SupplierCode on a fresh
            ' object leaves Nothing.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                ' GetValue returns Object, and the assignment relies on VB implicit conversion to
                ' the member's type. A value that cannot convert raises an exception that the
                ' second Catch handles.
                m_SupplierCode = (Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                m_TransNo = (Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                m_SeriesTransId = (Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                m_SeriesName = (Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckNumber")) Then
                m_AckNumber = (Reader.GetValue(Reader.GetOrdinal("AckNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckDate")) Then
                ' AckDate and AckTime come from separate columns, and each keeps the full Date
                ' value the reader returns.
                m_AckDate = (Reader.GetValue(Reader.GetOrdinal("AckDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckTime")) Then
                m_AckTime = (Reader.GetValue(Reader.GetOrdinal("AckTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Quantity")) Then
                m_Quantity = (Reader.GetValue(Reader.GetOrdinal("Quantity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcceptedQty")) Then
                m_AcceptedQty = (Reader.GetValue(Reader.GetOrdinal("AcceptedQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RejectedQty")) Then
                m_RejectedQty = (Reader.GetValue(Reader.GetOrdinal("RejectedQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreeQty")) Then
                m_FreeQty = (Reader.GetValue(Reader.GetOrdinal("FreeQty")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
                m_GrossAmount = (Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VatAmount")) Then
                m_VatAmount = (Reader.GetValue(Reader.GetOrdinal("VatAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TotalAmount")) Then
                m_TotalAmount = (Reader.GetValue(Reader.GetOrdinal("TotalAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = (Reader.GetValue(Reader.GetOrdinal("UserName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ApprovedBy")) Then
                m_ApprovedBy = (Reader.GetValue(Reader.GetOrdinal("ApprovedBy")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
                ' Converting to Byte throws OverflowException when the column holds a value
                ' outside 0 to 255, such as 300. The general Catch then closes the reader.
                m_TransactionValidity = (Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Ratemode")) Then
                m_Ratemode = (Reader.GetValue(Reader.GetOrdinal("Ratemode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LessPercentage")) Then
                m_LessPercentage = (Reader.GetValue(Reader.GetOrdinal("LessPercentage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscAmt")) Then
                m_DiscAmt = (Reader.GetValue(Reader.GetOrdinal("DiscAmt")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OverallDisc")) Then
                m_OverallDisc = (Reader.GetValue(Reader.GetOrdinal("OverallDisc")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceNumber")) Then
                m_ReferenceNumber = (Reader.GetValue(Reader.GetOrdinal("ReferenceNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReferenceDate")) Then
                m_ReferenceDate = (Reader.GetValue(Reader.GetOrdinal("ReferenceDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then
                m_TerminalNumber = (Reader.GetValue(Reader.GetOrdinal("TerminalNumber")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationDate")) Then
                m_CancellationDate = (Reader.GetValue(Reader.GetOrdinal("CancellationDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
                m_CancelledUser = (Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintCount")) Then
                m_PrintCount = (Reader.GetValue(Reader.GetOrdinal("PrintCount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AckMode")) Then
                m_AckMode = (Reader.GetValue(Reader.GetOrdinal("AckMode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClaimFromDate")) Then
                m_ClaimFromDate = (Reader.GetValue(Reader.GetOrdinal("ClaimFromDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ClaimToDate")) Then
                m_ClaimToDate = (Reader.GetValue(Reader.GetOrdinal("ClaimToDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedValue")) Then
                m_AdjustedValue = (Reader.GetValue(Reader.GetOrdinal("AdjustedValue")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Balance")) Then
                m_Balance = (Reader.GetValue(Reader.GetOrdinal("Balance")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ExcessShortage")) Then
                m_ExcessShortage = (Reader.GetValue(Reader.GetOrdinal("ExcessShortage")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = (Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ROD")) Then
                ' The value is narrowed to Single here, so a double-precision column loses digits
                ' beyond about seven significant ones.
                m_ROD = (Reader.GetValue(Reader.GetOrdinal("ROD")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
                m_DivisionCode = (Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPendingExists")) Then
                ' Under VB conversion a numeric column read into this Boolean gives False for 0
                ' and True for any other number.
                m_IsPendingExists = (Reader.GetValue(Reader.GetOrdinal("IsPendingExists")))
            End If

        Catch ex As IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed before the replacement exception is raised, so the caller is left with a
            ' closed reader.
            Reader.Close()
            ' The new message combines the caught exception's message with the table name taken
            ' from Table.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other failure, such as a failed conversion, also closes the reader before the
            ' rethrow, while a successful load leaves it open for the caller. Fields read before
            ' the failing column keep their new values, so the object can end up partly filled.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

End Class
