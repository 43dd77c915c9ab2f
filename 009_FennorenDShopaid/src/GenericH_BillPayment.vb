'''<summary>
''' The Business base class for table "H_BillPayments"
'''</summary>
''' <summary>
''' Maps one H_BillPayments row. The class is MustInherit and its constructors are Protected, so
''' instances come only from a derived class. Each property does nothing beyond the IsAffected
''' guard, the expression check and change tracking.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericH_BillPayment
	Inherits GenericWrapper
#Region "H_BillPayments column fields and Properties"

	#Region "SeriesTransID"

	'''<summary>The member field mapped to the column SeriesTransID</summary>
	Private m_SeriesTransID As Integer

	'''<summary>
	''' This property maps to the SeriesTransID column in the H_BillPayments table.
	''' The property is a System.Int32 . Property mapped to table column containing Integral values
	''' </summary>
	Public Property SeriesTransID() As Integer
		Get
			' Reads are refused while IsAffected is true, and every property of this class follows
			' the same rule. Callers must check IsAffected or expect
			' NoCurrentH_BillPaymentException.
			If Not IsAffected Then
				Return m_SeriesTransID
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Integer)
			' The IsAffected check runs before the expression check. While IsAffected is true, a
			' set throws NoCurrentH_BillPaymentException even for a column bound to an expression.
			If Not IsAffected Then
				' A column bound to an expression in ExpressionParams cannot also take a plain
				' value. The key "@param_" plus the column name must match the key under which the
				' expression was stored, or this check misses it.
				If (Me.ExpressionParams.ContainsKey("@param_SeriesTransID") = True) Then
					Throw New ExpressionFoundException("SeriesTransID")
				Else
					' The new value is never compared with the old one, so assigning the same
					' value again still marks the column for saving.
					Me.m_SeriesTransID = Value
					' DirtyFields is keyed by the bare column name, the same name the reader uses
					' in SetFieldValuesToFieldMembers.
					Me.DirtyFields("SeriesTransID") = "SeriesTransID"
					' AssignmentParams uses the "@param_" form of the name while DirtyFields uses
					' the bare form. Both must change together if a column is renamed.
					Me.AssignmentParams("@param_SeriesTransID") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'SeriesTransID 
	#Region "SeriesName"

	'''<summary>The member field mapped to the column SeriesName</summary>
	Private m_SeriesName As String

	'''<summary>
	''' This property maps to the SeriesName column in the H_BillPayments table.
	''' The property is a System.String . Property mapped to table column containing Textual data
	''' </summary>
	Public Property SeriesName() As String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_SeriesName") = True) Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					Me.m_SeriesName = Value
					Me.DirtyFields("SeriesName") = "SeriesName"
					Me.AssignmentParams("@param_SeriesName") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'SeriesName 
	#Region "TerminalNumber"

	'''<summary>The member field mapped to the column TerminalNumber</summary>
	Private m_TerminalNumber As Integer

	'''<summary>
	''' This property maps to the TerminalNumber column in the H_BillPayments table.
	''' The property is a System.Int32 . Property mapped to table column containing Integral values
	''' </summary>
	Public Property TerminalNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_TerminalNumber
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_TerminalNumber") = True) Then
					Throw New ExpressionFoundException("TerminalNumber")
				Else
					Me.m_TerminalNumber = Value
					Me.DirtyFields("TerminalNumber") = "TerminalNumber"
					Me.AssignmentParams("@param_TerminalNumber") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'TerminalNumber 
	#Region "BillNumber"

	'''<summary>The member field mapped to the column BillNumber</summary>
	Private m_BillNumber As Integer

	'''<summary>
	''' This property maps to the BillNumber column in the H_BillPayments table.
	''' The property is a System.Int32 . Property mapped to table column containing Integral values
	''' </summary>
	Public Property BillNumber() As Integer
		Get
			If Not IsAffected Then
				Return m_BillNumber
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_BillNumber") = True) Then
					Throw New ExpressionFoundException("BillNumber")
				Else
					Me.m_BillNumber = Value
					Me.DirtyFields("BillNumber") = "BillNumber"
					Me.AssignmentParams("@param_BillNumber") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'BillNumber 
	#Region "BillDate"

	'''<summary>The member field mapped to the column BillDate</summary>
	Private m_BillDate As DateTime

	'''<summary>
	''' This property maps to the BillDate column in the H_BillPayments table.
	''' The property is a System.DateTime . Property mapped to table column containing Date values
	''' </summary>
	Public Property BillDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_BillDate
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_BillDate") = True) Then
					Throw New ExpressionFoundException("BillDate")
				Else
					Me.m_BillDate = Value
					Me.DirtyFields("BillDate") = "BillDate"
					Me.AssignmentParams("@param_BillDate") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'BillDate 
	#Region "BNumber"

	'''<summary>The member field mapped to the column BNumber</summary>
	Private m_BNumber As String

	'''<summary>
	''' This property maps to the BNumber column in the H_BillPayments table.
	''' The property is a System.String . Property mapped to table column containing Textual data
	''' </summary>
	Public Property BNumber() As String
		Get
			If Not IsAffected Then
				Return m_BNumber
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_BNumber") = True) Then
					Throw New ExpressionFoundException("BNumber")
				Else
					Me.m_BNumber = Value
					Me.DirtyFields("BNumber") = "BNumber"
					Me.AssignmentParams("@param_BNumber") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'BNumber 
	#Region "PaymentMode"

	'''<summary>The member field mapped to the column PaymentMode</summary>
	Private m_PaymentMode As String

	'''<summary>
	''' This property maps to the PaymentMode column in the H_BillPayments table.
	''' The property is a System.String . Property mapped to table column containing Textual data
	''' </summary>
	Public Property PaymentMode() As String
		Get
			If Not IsAffected Then
				Return m_PaymentMode
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_PaymentMode") = True) Then
					Throw New ExpressionFoundException("PaymentMode")
				Else
					Me.m_PaymentMode = Value
					Me.DirtyFields("PaymentMode") = "PaymentMode"
					Me.AssignmentParams("@param_PaymentMode") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'PaymentMode 
	#Region "ModeType"

	'''<summary>The member field mapped to the column ModeType</summary>
	Private m_ModeType As String

	'''<summary>
	''' This property maps to the ModeType column in the H_BillPayments table.
	''' The property is a System.String . Property mapped to table column containing Textual data
	''' </summary>
	Public Property ModeType() As String
		Get
			If Not IsAffected Then
				Return m_ModeType
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ModeType") = True) Then
					Throw New ExpressionFoundException("ModeType")
				Else
					Me.m_ModeType = Value
					Me.DirtyFields("ModeType") = "ModeType"
					' ModeType and ModeValue are independent strings. Setting PaymentMode changes
					' neither of them.
					Me.AssignmentParams("@param_ModeType") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'ModeType 
	#Region "ModeValue"

	'''<summary>The member field mapped to the column ModeValue</summary>
	Private m_ModeValue As String

	'''<summary>
	''' This property maps to the ModeValue column in the H_BillPayments table.
	''' The property is a System.String . Property mapped to table column containing Textual data
	''' </summary>
	Public Property ModeValue() As String
		Get
			If Not IsAffected Then
				Return m_ModeValue
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As String)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ModeValue") = True) Then
					Throw New ExpressionFoundException("ModeValue")
				Else
					Me.m_ModeValue = Value
					Me.DirtyFields("ModeValue") = "ModeValue"
					Me.AssignmentParams("@param_ModeValue") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'ModeValue 
	#Region "Amount"

	'''<summary>The member field mapped to the column Amount</summary>
	Private m_Amount As Double

	'''<summary>
	''' This property maps to the Amount column in the H_BillPayments table.
	''' The property is a System.Double . Property mapped to table column containing Floating point values
	''' </summary>
	Public Property Amount() As Double
		Get
			If Not IsAffected Then
				Return m_Amount
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_Amount") = True) Then
					Throw New ExpressionFoundException("Amount")
				Else
					' Amount, ServicePerc and ServiceAmount are separate columns. This class never
					' derives ServiceAmount from the other two, so a caller that changes one must
					' set the others itself.
					Me.m_Amount = Value
					Me.DirtyFields("Amount") = "Amount"
					Me.AssignmentParams("@param_Amount") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'Amount 
	#Region "TransactionValidity"

	'''<summary>The member field mapped to the column TransactionValidity</summary>
	Private m_TransactionValidity As Integer

	'''<summary>
	''' This property maps to the TransactionValidity column in the H_BillPayments table.
	''' The property is a System.Int32 . Property mapped to table column containing Integral values
	''' </summary>
	Public Property TransactionValidity() As Integer
		Get
			If Not IsAffected Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_TransactionValidity") = True) Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					Me.m_TransactionValidity = Value
					Me.DirtyFields("TransactionValidity") = "TransactionValidity"
					' TransactionValidity is a plain Integer and the setter accepts any value,
					' including 0 and negatives.
					Me.AssignmentParams("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'TransactionValidity 
	#Region "ReturnAdjusted"

	'''<summary>The member field mapped to the column ReturnAdjusted</summary>
	Private m_ReturnAdjusted As Boolean

	'''<summary>
	''' This property maps to the ReturnAdjusted column in the H_BillPayments table.
	''' The property is a System.Boolean . Property mapped to table column containing Boolean values
	''' </summary>
	Public Property ReturnAdjusted() As Boolean
		Get
			If Not IsAffected Then
				Return m_ReturnAdjusted
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ReturnAdjusted") = True) Then
					Throw New ExpressionFoundException("ReturnAdjusted")
				Else
					Me.m_ReturnAdjusted = Value
					Me.DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
					Me.AssignmentParams("@param_ReturnAdjusted") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'ReturnAdjusted 
	#Region "Coupon_SlipNo"

	'''<summary>The member field mapped to the column Coupon_SlipNo</summary>
	Private m_Coupon_SlipNo As Long

	'''<summary>
	''' This property maps to the Coupon_SlipNo column in the H_BillPayments table.
	''' The property is a System.Int64 . Property mapped to table column containing Integral values
	''' </summary>
	Public Property Coupon_SlipNo() As Long
		Get
			If Not IsAffected Then
				Return m_Coupon_SlipNo
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Long)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_Coupon_SlipNo") = True) Then
					Throw New ExpressionFoundException("Coupon_SlipNo")
				Else
					Me.m_Coupon_SlipNo = Value
					Me.DirtyFields("Coupon_SlipNo") = "Coupon_SlipNo"
					' The boxed Long is stored as an Object in AssignmentParams, so the parameter
					' keeps the 64-bit type when the command is built.
					Me.AssignmentParams("@param_Coupon_SlipNo") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'Coupon_SlipNo 
	#Region "Card_ChequeNo"

	'''<summary>The member field mapped to the column Card_ChequeNo</summary>
	Private m_Card_ChequeNo As Long

	'''<summary>
	''' This property maps to the Card_ChequeNo column in the H_BillPayments table.
	''' The property is a System.Int64 . Property mapped to table column containing Integral values
	''' </summary>
	Public Property Card_ChequeNo() As Long
		Get
			If Not IsAffected Then
				Return m_Card_ChequeNo
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Long)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_Card_ChequeNo") = True) Then
					Throw New ExpressionFoundException("Card_ChequeNo")
				Else
					' Card_ChequeNo holds digits only, so any separators in a card or cheque
					' number must be removed before assignment.
					Me.m_Card_ChequeNo = Value
					Me.DirtyFields("Card_ChequeNo") = "Card_ChequeNo"
					Me.AssignmentParams("@param_Card_ChequeNo") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'Card_ChequeNo 
	#Region "ServicePerc"

	'''<summary>The member field mapped to the column ServicePerc</summary>
	Private m_ServicePerc As Double

	'''<summary>
	''' This property maps to the ServicePerc column in the H_BillPayments table.
	''' The property is a System.Double . Property mapped to table column containing Floating point values
	''' </summary>
	Public Property ServicePerc() As Double
		Get
			If Not IsAffected Then
				Return m_ServicePerc
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ServicePerc") = True) Then
					Throw New ExpressionFoundException("ServicePerc")
				Else
					Me.m_ServicePerc = Value
					Me.DirtyFields("ServicePerc") = "ServicePerc"
					Me.AssignmentParams("@param_ServicePerc") = Value
				End If
			Else
				' The same throw guards reads and writes, so a failed set leaves the field,
				' DirtyFields and AssignmentParams exactly as they were.
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'ServicePerc 
	#Region "ServiceAmount"

	'''<summary>The member field mapped to the column ServiceAmount</summary>
	Private m_ServiceAmount As Double

	'''<summary>
	''' This property maps to the ServiceAmount column in the H_BillPayments table.
	''' The property is a System.Double . Property mapped to table column containing Floating point values
	''' </summary>
	Public Property ServiceAmount() As Double
		Get
			If Not IsAffected Then
				Return m_ServiceAmount
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ServiceAmount") = True) Then
					Throw New ExpressionFoundException("ServiceAmount")
				Else
					Me.m_ServiceAmount = Value
					Me.DirtyFields("ServiceAmount") = "ServiceAmount"
					Me.AssignmentParams("@param_ServiceAmount") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'ServiceAmount 
	#Region "ChequeDate"

	'''<summary>The member field mapped to the column ChequeDate</summary>
	Private m_ChequeDate As DateTime

	'''<summary>
	''' This property maps to the ChequeDate column in the H_BillPayments table.
	''' The property is a System.DateTime . Property mapped to table column containing Date values
	''' </summary>
	Public Property ChequeDate() As DateTime
		Get
			If Not IsAffected Then
				Return m_ChequeDate
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_ChequeDate") = True) Then
					Throw New ExpressionFoundException("ChequeDate")
				Else
					Me.m_ChequeDate = Value
					Me.DirtyFields("ChequeDate") = "ChequeDate"
					' ChequeDate is stored as given. The setter does not check it against BillDate
					' or against DateTime.MinValue.
					Me.AssignmentParams("@param_ChequeDate") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'ChequeDate 
	#Region "IsPaymentInDetail"

	'''<summary>The member field mapped to the column IsPaymentInDetail</summary>
	Private m_IsPaymentInDetail As Boolean

	'''<summary>
	''' This property maps to the IsPaymentInDetail column in the H_BillPayments table.
	''' The property is a System.Boolean . Property mapped to table column containing Boolean values
	''' </summary>
	Public Property IsPaymentInDetail() As Boolean
		Get
			If Not IsAffected Then
				Return m_IsPaymentInDetail
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_IsPaymentInDetail") = True) Then
					Throw New ExpressionFoundException("IsPaymentInDetail")
				Else
					Me.m_IsPaymentInDetail = Value
					Me.DirtyFields("IsPaymentInDetail") = "IsPaymentInDetail"
					' Boolean columns are tracked like the others, so setting False on a new row
					' still marks the column for saving.
					Me.AssignmentParams("@param_IsPaymentInDetail") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'IsPaymentInDetail 
	#Region "Station"

	'''<summary>The member field mapped to the column Station</summary>
	Private m_Station As Byte

	'''<summary>
	''' This property maps to the Station column in the H_BillPayments table.
	''' The property is a System.Byte . Property mapped to table column containing Integral values
	''' </summary>
	Public Property Station() As Byte
		Get
			If Not IsAffected Then
				Return m_Station
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Byte)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_Station") = True) Then
					Throw New ExpressionFoundException("Station")
				Else
					' Byte limits Station to 0 through 255. An Integer above 255 overflows when it
					' is converted to pass in here.
					Me.m_Station = Value
					Me.DirtyFields("Station") = "Station"
					Me.AssignmentParams("@param_Station") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'Station 
	#Region "CollectingBank"

	'''<summary>The member field mapped to the column CollectingBank</summary>
	Private m_CollectingBank As Integer

	'''<summary>
	''' This property maps to the CollectingBank column in the H_BillPayments table.
	''' The property is a System.Int32 . Property mapped to table column containing Integral values
	''' </summary>
	Public Property CollectingBank() As Integer
		Get
			If Not IsAffected Then
				Return m_CollectingBank
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Get

		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (Me.ExpressionParams.ContainsKey("@param_CollectingBank") = True) Then
					Throw New ExpressionFoundException("CollectingBank")
				Else
					Me.m_CollectingBank = Value
					Me.DirtyFields("CollectingBank") = "CollectingBank"
					Me.AssignmentParams("@param_CollectingBank") = Value
				End If
			Else
				Throw New NoCurrentH_BillPaymentException()
			End If
		End Set
	End Property
	#End Region 'CollectingBank 
	#End Region
	
	#Region "Constructors"

	'''<summary> Initialization Constructor </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

		' Both CType calls convert to the parameters' own declared types and change nothing.
		MyBase.New(CType(Connection, System.Data.IDbConnection), CType(Transaction, System.Data.IDbTransaction))
		' Table is assigned only after MyBase.New returns, so code that runs inside the base
		' constructor does not see this table name through Table.
		Me.Table = "H_BillPayments"
	End Sub

	'''<summary> Initialization Constructor </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		' Condition and IsLockRequired pass straight to the base constructor. The lock defaults to
		' off and the transaction to Nothing.
		MyBase.New(Condition, CType(Connection, System.Data.IDbConnection), CType(Transaction, System.Data.IDbTransaction), IsLockRequired)
		Me.Table = "H_BillPayments"
	End Sub
	#End Region 'Constructors

	#Region "Setting Property Values from Data Reader"

	'''<summary>Internal function which sets the value of the field members with that of those read from the data reader</summary>
	'''<param name="Reader">The data reader object</param>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' Loading writes only the m_ fields and leaves DirtyFields and AssignmentParams untouched,
		' so values read here are never queued for saving. Only the property setters queue a
		' column.
		Try
			'Assign values from the Datareader to the fields. Check for DbNull values
			If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then
				' GetOrdinal throws when the reader has no column of this name. The query feeding
				' this method must therefore return all twenty columns, not a subset.
				m_SeriesTransID = CType(Reader.GetValue((Reader.GetOrdinal("SeriesTransID"))), System.Int32)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then
				' An empty string is stored as an empty string. Only DBNull leaves the field
				' unchanged.
				m_SeriesName = CType(Reader.GetValue((Reader.GetOrdinal("SeriesName"))), System.String)
			End If
			' TerminalNumber and BillNumber are Integer, and the runtime conversion rounds a
			' stored fractional value to the nearest whole number rather than truncating it.
			If (Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber"))) Then
				m_TerminalNumber = CType(Reader.GetValue((Reader.GetOrdinal("TerminalNumber"))), System.Int32)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber"))) Then
				m_BillNumber = CType(Reader.GetValue((Reader.GetOrdinal("BillNumber"))), System.Int32)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("BillDate"))) Then
				' A missing BillDate is marked by DateTime.MinValue on a fresh instance, not by
				' Nothing. The same holds for ChequeDate.
				m_BillDate = CType(Reader.GetValue((Reader.GetOrdinal("BillDate"))), System.DateTime)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("BNumber"))) Then
				m_BNumber = CType(Reader.GetValue((Reader.GetOrdinal("BNumber"))), System.String)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode"))) Then
				m_PaymentMode = CType(Reader.GetValue((Reader.GetOrdinal("PaymentMode"))), System.String)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ModeType"))) Then
				m_ModeType = CType(Reader.GetValue((Reader.GetOrdinal("ModeType"))), System.String)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ModeValue"))) Then
				m_ModeValue = CType(Reader.GetValue((Reader.GetOrdinal("ModeValue"))), System.String)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Amount"))) Then
				m_Amount = CType(Reader.GetValue((Reader.GetOrdinal("Amount"))), System.Double)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity"))) Then
				m_TransactionValidity = CType(Reader.GetValue((Reader.GetOrdinal("TransactionValidity"))), System.Int32)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted"))) Then
				' ReturnAdjusted reads the same way as IsPaymentInDetail: a numeric column maps
				' nonzero to True.
				m_ReturnAdjusted = CType(Reader.GetValue((Reader.GetOrdinal("ReturnAdjusted"))), System.Boolean)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Coupon_SlipNo"))) Then
				' Coupon_SlipNo and Card_ChequeNo are both Long, so a DBNull leaves 0, the same as
				' a stored zero.
				m_Coupon_SlipNo = CType(Reader.GetValue((Reader.GetOrdinal("Coupon_SlipNo"))), System.Int64)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Card_ChequeNo"))) Then
				' Long holds up to 19 digits, so a 16-digit card number fits. Leading zeros cannot
				' be kept in a numeric value.
				m_Card_ChequeNo = CType(Reader.GetValue((Reader.GetOrdinal("Card_ChequeNo"))), System.Int64)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ServicePerc"))) Then
				m_ServicePerc = CType(Reader.GetValue((Reader.GetOrdinal("ServicePerc"))), System.Double)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ServiceAmount"))) Then
				m_ServiceAmount = CType(Reader.GetValue((Reader.GetOrdinal("ServiceAmount"))), System.Double)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate"))) Then
				m_ChequeDate = CType(Reader.GetValue((Reader.GetOrdinal("ChequeDate"))), System.DateTime)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("IsPaymentInDetail"))) Then
				' When the stored column is numeric, the conversion gives True for any nonzero
				' value and False for 0.
				m_IsPaymentInDetail = CType(Reader.GetValue((Reader.GetOrdinal("IsPaymentInDetail"))), System.Boolean)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Station"))) Then
				' CType from Object uses the Visual Basic runtime conversion, so a wider stored
				' number still converts when it lies in 0 to 255. A value such as 300 raises
				' OverflowException and aborts the load, and the fields assigned before it stay
				' changed.
				m_Station = CType(Reader.GetValue((Reader.GetOrdinal("Station"))), System.Byte)
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBank"))) Then
				' CollectingBank is an Integer column, so a DBNull here leaves 0 on a fresh
				' instance. Zero cannot be told apart from a missing bank.
				m_CollectingBank = CType(Reader.GetValue((Reader.GetOrdinal("CollectingBank"))), System.Int32)
			End If
		Catch mExcep As System.Exception
			Throw mExcep
		End Try

	End Sub

	#End Region 'Setting Property Values from Data Reader
	
End Class
