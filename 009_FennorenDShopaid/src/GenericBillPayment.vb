Imports System.Data.SqlClient
<Serializable()> Public MustInherit Class GenericBillPayment
	Inherits GenericWrapper
#Region "Data Members"
	'member variable for the Field SeriesTransID
	Private m_SeriesTransID As Integer

	'member variable for the Field SeriesName
	Private m_SeriesName As String

	'member variable for the Field TerminalNumber
	Private m_TerminalNumber As Integer

	'member variable for the Field BillNumber
	Private m_BillNumber As Integer

	'member variable for the Field BillDate
	Private m_BillDate As DateTime

	'member variable for the Field BNumber
	Private m_BNumber As String

	'member variable for the Field PaymentMode
	Private m_PaymentMode As String

	'member variable for the Field ModeType
	Private m_ModeType As String

	'member variable for the Field ModeValue
	Private m_ModeValue As String

	'member variable for the Field 'Amount'
	Private m_Amount As Double

	'member variable for the Field 'TransactionValidity'
	Private m_TransactionValidity As Integer

	'member variable for the Field 'ReturnAdjusted'
	Private m_ReturnAdjusted As Boolean

	'member variable for the Field Coupon_SlipNo
	Private m_Coupon_SlipNo As Int64

	'member variable for the Field Card_ChequeNo
	Private m_Card_ChequeNo As Int64

	'member variable for the Field 'ServicePerc'
	Private m_ServicePerc As Double

	'member variable for the Field 'ServiceAmount'
	Private m_ServiceAmount As Double

	'member variable for the Field ChequeDate
	Private m_ChequeDate As DateTime

	'member variable for the Field 'IsPaymentInDetail'
	Private m_IsPaymentInDetail As Boolean

	'member variable for the Field 'Station'
	Private m_Station As Byte

	'member variable for the Field 'CollectingBank'
	Private m_CollectingBank As Integer

#End Region

#Region "Constructors"
	''' <summary>
	''' Constructor which takes a Database Connection and Transaction Object
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		' Connection and the optional Transaction go to GenericWrapper unchanged; when the caller
		' omits Transaction it arrives as Nothing.
		MyBase.New(Connection, Transaction)
		' The base constructor has already run when this line executes, so Table is not yet
		' "BillPayments" while that constructor runs.
		Table = "BillPayments"
	End Sub

	''' <summary>
	''' Constructor which takes the Condition, Database Connection and Transaction Object
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' The condition text and IsLockRequired (False unless given) go straight to the base
		' constructor; this class does not read them itself.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		' Both constructors assign the same table name, so every instance is tied to BillPayments
		' whichever constructor builds it.
		Table = "BillPayments"
	End Sub
#End Region

#Region "Public Properties"
	''' <summary>
	''' Property for Field SeriesTransID
	''' </summary>
	Public Property SeriesTransID() As Integer
		Get
			' Every getter follows this pattern: while IsAffected is true it throws rather than
			' returning the cached field, so no stale value is ever read.
			If Not IsAffected Then
				Return m_SeriesTransID
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Integer)
			' IsAffected is tested before ExpressionParams, so on an affected instance the caller
			' gets NoCurrentBillPaymentException even if an expression is registered for the
			' column.
			If Not IsAffected Then
				' The key is "@param_" followed by the column name, e.g. "@param_SeriesTransID".
				' It must match the key used in ExpressionParams or the conflict check below can
				' never find an entry.
				Dim param_name As String = "@param_SeriesTransID"
				' A column bound to an expression cannot also take a plain value, so the setter
				' throws ExpressionFoundException naming the column and leaves the field,
				' DirtyFields and AssignmentParams untouched.
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("SeriesTransID")
				Else
					' The field, DirtyFields and AssignmentParams are updated together so the
					' cached value and the pending parameter stay in step.
					m_SeriesTransID = Value
					' DirtyFields is keyed by the column name, so setting the same property twice
					' leaves one entry; setting 5 and then 7 gives one "SeriesTransID" entry and
					' AssignmentParams("@param_SeriesTransID") = 7.
					DirtyFields("SeriesTransID") = "SeriesTransID"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field SeriesName
	''' </summary>
	Public Property SeriesName() As String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_SeriesName"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					' Nothing is accepted and stored as given; this setter performs no trimming,
					' length check or null conversion.
					m_SeriesName = Value
					DirtyFields("SeriesName") = "SeriesName"
					' The latest value overwrites any earlier one under the same key, so only the
					' last assignment before the parameters are used counts.
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field TerminalNumber
	''' </summary>
	Public Property TerminalNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				Dim param_name As String = "@param_TerminalNumber"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("TerminalNumber")
				Else
					' No range check is made, so zero or negative terminal numbers are cached and
					' queued like any other Integer.
					m_TerminalNumber = Value
					DirtyFields("TerminalNumber") = "TerminalNumber"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field BillNumber
	''' </summary>
	Public Property BillNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_BillNumber
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				Dim param_name As String = "@param_BillNumber"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("BillNumber")
				Else
					m_BillNumber = Value
					DirtyFields("BillNumber") = "BillNumber"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field BillDate
	''' </summary>
	Public Property BillDate() As DateTime
		Get
			If Not IsAffected Then
				' A field never loaded and never set holds its type default, so this getter can
				' return DateTime.MinValue when the row's BillDate was NULL.
				Return m_BillDate
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				Dim param_name As String = "@param_BillDate"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("BillDate")
				Else
					m_BillDate = Value
					DirtyFields("BillDate") = "BillDate"
					' The full DateTime, including its time part, is queued; nothing here
					' truncates it to a date.
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field BNumber
	''' </summary>
	Public Property BNumber() As String
		Get
			If Not IsAffected Then
				Return m_BNumber
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_BNumber"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("BNumber")
				Else
					m_BNumber = Value
					DirtyFields("BNumber") = "BNumber"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field PaymentMode
	''' </summary>
	Public Property PaymentMode() As String
		Get
			If Not IsAffected Then
				Return m_PaymentMode
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_PaymentMode"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("PaymentMode")
				Else
					' The value is kept exactly as passed; this class compares PaymentMode against
					' no list of allowed values.
					m_PaymentMode = Value
					DirtyFields("PaymentMode") = "PaymentMode"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field ModeType
	''' </summary>
	Public Property ModeType() As String
		Get
			If Not IsAffected Then
				Return m_ModeType
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_ModeType"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("ModeType")
				Else
					m_ModeType = Value
					DirtyFields("ModeType") = "ModeType"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field ModeValue
	''' </summary>
	Public Property ModeValue() As String
		Get
			If Not IsAffected Then
				Return m_ModeValue
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				Dim param_name As String = "@param_ModeValue"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("ModeValue")
				Else
					' ModeValue is stored independently of PaymentMode and ModeType; no setter
					' checks that the three agree.
					m_ModeValue = Value
					DirtyFields("ModeValue") = "ModeValue"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field Amount
	''' </summary>
	Public Property Amount() As Double
		Get
			If Not IsAffected Then
				Return m_Amount
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				Dim param_name As String = "@param_Amount"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("Amount")
				Else
					' The Double is stored unrounded, so a computed value such as 10.1 + 0.2 is
					' queued with its binary fraction intact.
					m_Amount = Value
					DirtyFields("Amount") = "Amount"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field TransactionValidity
	''' </summary>
	Public Property TransactionValidity() As Integer
		Get
			If Not IsAffected Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				Dim param_name As String = "@param_TransactionValidity"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					' Any Integer is accepted; this setter gives no meaning to particular
					' TransactionValidity values.
					m_TransactionValidity = Value
					DirtyFields("TransactionValidity") = "TransactionValidity"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field ReturnAdjusted
	''' </summary>
	Public Property ReturnAdjusted() As Boolean
		Get
			If Not IsAffected Then
				Return m_ReturnAdjusted
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				Dim param_name As String = "@param_ReturnAdjusted"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("ReturnAdjusted")
				Else
					' False is recorded as dirty just like True, so assigning False marks the
					' column even when the cached value was already False.
					m_ReturnAdjusted = Value
					DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field Coupon_SlipNo
	''' </summary>
	Public Property Coupon_SlipNo() As Int64
		Get
			If Not IsAffected Then
				Return m_Coupon_SlipNo
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Int64)
			If Not IsAffected Then
				Dim param_name As String = "@param_Coupon_SlipNo"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("Coupon_SlipNo")
				Else
					' Int64 allows numbers beyond the Integer range, e.g. 12345678901, which the
					' Integer-typed fields could not hold.
					m_Coupon_SlipNo = Value
					DirtyFields("Coupon_SlipNo") = "Coupon_SlipNo"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field Card_ChequeNo
	''' </summary>
	Public Property Card_ChequeNo() As Int64
		Get
			If Not IsAffected Then
				Return m_Card_ChequeNo
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Int64)
			If Not IsAffected Then
				Dim param_name As String = "@param_Card_ChequeNo"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("Card_ChequeNo")
				Else
					m_Card_ChequeNo = Value
					DirtyFields("Card_ChequeNo") = "Card_ChequeNo"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field ServicePerc
	''' </summary>
	Public Property ServicePerc() As Double
		Get
			If Not IsAffected Then
				Return m_ServicePerc
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				Dim param_name As String = "@param_ServicePerc"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("ServicePerc")
				Else
					' ServicePerc and ServiceAmount are independent fields; setting the percentage
					' does not recompute the amount, and the reverse also holds.
					m_ServicePerc = Value
					DirtyFields("ServicePerc") = "ServicePerc"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field ServiceAmount
	''' </summary>
	Public Property ServiceAmount() As Double
		Get
			If Not IsAffected Then
				Return m_ServiceAmount
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				Dim param_name As String = "@param_ServiceAmount"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("ServiceAmount")
				Else
					' ServiceAmount is stored as given even if it disagrees with ServicePerc times
					' Amount; keeping the two consistent is left to the caller.
					m_ServiceAmount = Value
					DirtyFields("ServiceAmount") = "ServiceAmount"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field ChequeDate
	''' </summary>
	Public Property ChequeDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ChequeDate
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				Dim param_name As String = "@param_ChequeDate"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("ChequeDate")
				Else
					' A never-set ChequeDate reads back as DateTime.MinValue, which is
					' indistinguishable here from a deliberately stored minimum date.
					m_ChequeDate = Value
					DirtyFields("ChequeDate") = "ChequeDate"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field IsPaymentInDetail
	''' </summary>
	Public Property IsPaymentInDetail() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsPaymentInDetail
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				Dim param_name As String = "@param_IsPaymentInDetail"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("IsPaymentInDetail")
				Else
					' The flag is only cached and queued; nothing in this class loads or checks
					' detail rows when it is True.
					m_IsPaymentInDetail = Value
					DirtyFields("IsPaymentInDetail") = "IsPaymentInDetail"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field Station
	''' </summary>
	Public Property Station() As Byte
		Get
			If Not IsAffected Then
				Return m_Station
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If Not IsAffected Then
				Dim param_name As String = "@param_Station"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("Station")
				Else
					' The Byte type limits Station to 0 through 255; the setter adds no further
					' check.
					m_Station = Value
					DirtyFields("Station") = "Station"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

	''' <summary>
	''' Property for Field CollectingBank
	''' </summary>
	Public Property CollectingBank() As Integer
		Get
			If Not IsAffected Then
				Return m_CollectingBank
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				Dim param_name As String = "@param_CollectingBank"
				If ExpressionParams.ContainsKey(param_name) Then
					Throw New ExpressionFoundException("CollectingBank")
				Else
					' This is the last column the class maps; a new BillPayments column needs a
					' field, a property following this pattern and a line in
					' SetFieldValuesToFieldMembers.
					m_CollectingBank = Value
					DirtyFields("CollectingBank") = "CollectingBank"
					AssignmentParams(param_name) = Value
				End If
			Else
				Throw New NoCurrentBillPaymentException()
			End If
		End Set
	End Property

#End Region

#Region "Protected/Internal Methods"
	''' <summary>
	''' Sets the values in Database to the field variables
	''' </summary>
	''' <param name="Reader"> IDataReader from which the resultset is read </param>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' The reader must already be positioned on a row, since GetValue and IsDBNull read the
		' current record.
		Try
			'set the values to the data members
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
			' A NULL SeriesName leaves m_SeriesName as it was, which is Nothing on a freshly built
			' object.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
			' CType converts the boxed value to DateTime; a column value that cannot be converted
			' throws and ends the load at this column.
			If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModeType")) Then m_ModeType = CType(Reader.GetValue(Reader.GetOrdinal("ModeType")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModeValue")) Then m_ModeValue = CType(Reader.GetValue(Reader.GetOrdinal("ModeValue")), String)
			' CType converts numeric column values to Double, so a stored decimal 12.50 reads back
			' as the Double 12.5.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
			' A bit column arrives boxed as Boolean; numeric 0 and 1 would also convert to False
			' and True.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted")) Then m_ReturnAdjusted = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAdjusted")), Boolean)
			' Both slip and cheque numbers are read as Int64 and need a column whose values fit in
			' 64 bits.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Coupon_SlipNo")) Then m_Coupon_SlipNo = CType(Reader.GetValue(Reader.GetOrdinal("Coupon_SlipNo")), Int64)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Card_ChequeNo")) Then m_Card_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("Card_ChequeNo")), Int64)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ServicePerc")) Then m_ServicePerc = CType(Reader.GetValue(Reader.GetOrdinal("ServicePerc")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ServiceAmount")) Then m_ServiceAmount = CType(Reader.GetValue(Reader.GetOrdinal("ServiceAmount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsPaymentInDetail")) Then m_IsPaymentInDetail = CType(Reader.GetValue(Reader.GetOrdinal("IsPaymentInDetail")), Boolean)
			' CType to Byte throws OverflowException for a stored value outside 0 through 255,
			' e.g. 300, and the remaining column after it is then not read.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Station")) Then m_Station = CType(Reader.GetValue(Reader.GetOrdinal("Station")), Byte)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) Then m_CollectingBank = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBank")), Integer)
		Catch ex As Exception
			' Any lookup or conversion failure reaches the caller. Columns assigned before the
			' failure keep their new values, so the object can be left holding part of the row.
			Throw ex
		End Try
	End Sub

#End Region

End Class
