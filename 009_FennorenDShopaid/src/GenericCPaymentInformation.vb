' Keeps one row of the CPaymentInformation table in typed members, as an abstract base over
' GenericWrapper that derived classes build on. Rows come in through SetFieldValuesToFieldMembers,
' which copies each non-null column of an IDataReader straight into its member. Edits go out
' through the property setters, which record each changed field in DirtyFields and its value in
' AssignmentParams under an "@param_" key. Both getters and setters refuse to work while the
' inherited IsAffected flag is set. A setter also refuses a field that already has an entry in
' ExpressionParams. With Option Strict On, every reader value needs an explicit CType conversion.
Option Explicit On 
Option Strict On

<Serializable()> _
Public MustInherit Class GenericCPaymentInformation
  Inherits GenericWrapper

  #Region " Class Member Declarations "
  ''' <summary>
  ''' Backing members for the columns. A list of names followed by one As clause gives that type to
  ''' every name in the list, so m_SeriesName, m_TransNo and m_ReceiptUserCode are all String, and
  ''' so are m_CancelledUser and m_CancellationReason. Members that are never loaded or set keep
  ''' their type defaults: 0 for numbers, Nothing for strings, DateTime.MinValue for dates and False
  ''' for Booleans.
  ''' </summary>
  Private m_TransactionNumber As Int32 , m_Bill_Voucher_DateTime As DateTime , m_SeriesTransID As Byte , m_SeriesName , m_TransNo , m_ReceiptUserCode As String , m_ReceiptTerminalNumber As Int32 , m_TempReceiptNumber As String , m_GrossAmount As Double , m_TaxAmount As Double , m_Bill_Receipt_DiscPercent As Double , m_Bill_Receipt_DiscAmount As Double , m_ExcessShortageAmount As Double , m_Bill_Receipt_Amt As Double , m_PaymentMode As Int32 , m_TransactionValidity As Int32 , m_Cheque_Card_Number As String , m_Cheque_CardExpiry_Date As DateTime , m_CardDetails As String , m_CustomerCode As Int32 , m_SalesManCode As Int32 , m_AreaCode As Int32 , m_OtherCredits As Double , m_CancelledDateTime As DateTime , m_CancelledTime As DateTime , m_CancelledUser , m_CancellationReason As String , m_CollectionSalesManCode As Int32 , m_Bill_Voucher_Time As DateTime , m_FAUpdatedStatus As Boolean , m_FACancelledStatus As Boolean , m_Remarks As String , m_CardType As Byte , m_DivisionCode As String , m_BilledCustomerCode As Int32
  #End Region

  #Region " Field Mappings "
  ''' <summary>
  ''' Sets the pattern that every property below repeats with its own names. The getter returns the
  ''' member only while IsAffected is False. The setter checks IsAffected, then ExpressionParams,
  ''' and only then changes state.
  ''' </summary>
  Public Property TransactionNumber() As Int32
    Get
      ' When IsAffected is True, a read throws instead of returning a value that may no longer
      ' match the row.
      If Not IsAffected Then
        Return m_TransactionNumber
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		' All guards run before anything is written. A rejected assignment therefore leaves the
		' member, DirtyFields and AssignmentParams unchanged and consistent with one another.
		If Not IsAffected Then
			' ExpressionParams uses the same "@param_" key as AssignmentParams. A field that
			' already holds an expression cannot also take a plain value, so the setter throws
			' ExpressionFoundException carrying the property name.
			If ExpressionParams.ContainsKey("@param_TransactionNumber") Then
				Throw New ExpressionFoundException("TransactionNumber")
			End If
			m_TransactionNumber = Value
			' DirtyFields is written through its indexer, keyed by the property name. Setting
			' TransactionNumber twice updates the one "TransactionNumber" entry rather than adding
			' a second.
			DirtyFields("TransactionNumber") = "TransactionNumber"
			' The value is stored under "@param_TransactionNumber". If the property is set to 5
			' and then to 7, this entry ends up holding 7, the same as the member.
			AssignmentParams("@param_TransactionNumber") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' The getter returns only the member. An entry for this field in ExpressionParams does not
  ''' change what a read gives back, which is the last loaded or set DateTime.
  ''' </summary>
  Public Property Bill_Voucher_DateTime() As DateTime
    Get
      ' A fresh object that has not loaded a row returns DateTime.MinValue here, since nothing has
      ' been assigned yet.
      If Not IsAffected Then
        Return m_Bill_Voucher_DateTime
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As DateTime)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Bill_Voucher_DateTime") Then
				Throw New ExpressionFoundException("Bill_Voucher_DateTime")
			End If
			m_Bill_Voucher_DateTime = Value
			DirtyFields("Bill_Voucher_DateTime") = "Bill_Voucher_DateTime"
			AssignmentParams("@param_Bill_Voucher_DateTime") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Byte-typed, so callers can only pass 0 to 255. Larger numbers must be narrowed before they
  ''' reach this setter.
  ''' </summary>
  Public Property SeriesTransID() As Byte
    Get
      If Not IsAffected Then
        Return m_SeriesTransID
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Byte)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
				Throw New ExpressionFoundException("SeriesTransID")
			End If
			m_SeriesTransID = Value
			DirtyFields("SeriesTransID") = "SeriesTransID"
			AssignmentParams("@param_SeriesTransID") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' A null SeriesName column leaves this member unchanged, so a new object reads back Nothing.
  ''' </summary>
  Public Property SeriesName() As String
    Get
      If Not IsAffected Then
        Return m_SeriesName
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SeriesName") Then
				Throw New ExpressionFoundException("SeriesName")
			End If
			m_SeriesName = Value
			DirtyFields("SeriesName") = "SeriesName"
			AssignmentParams("@param_SeriesName") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  Public Property TransNo() As String
    Get
      If Not IsAffected Then
        Return m_TransNo
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TransNo") Then
				Throw New ExpressionFoundException("TransNo")
			End If
			m_TransNo = Value
			DirtyFields("TransNo") = "TransNo"
			AssignmentParams("@param_TransNo") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Follows the same guard order. The IsAffected check comes first, so an affected object raises
  ''' NoCurrentCPaymentInformationException even when an expression exists for this field.
  ''' </summary>
  Public Property ReceiptUserCode() As String
    Get
      If Not IsAffected Then
        Return m_ReceiptUserCode
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ReceiptUserCode") Then
				Throw New ExpressionFoundException("ReceiptUserCode")
			End If
			m_ReceiptUserCode = Value
			DirtyFields("ReceiptUserCode") = "ReceiptUserCode"
			AssignmentParams("@param_ReceiptUserCode") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Int32 terminal number. Any Int32 value is accepted, with no range check in this class.
  ''' </summary>
  Public Property ReceiptTerminalNumber() As Int32
    Get
      If Not IsAffected Then
        Return m_ReceiptTerminalNumber
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ReceiptTerminalNumber") Then
				Throw New ExpressionFoundException("ReceiptTerminalNumber")
			End If
			m_ReceiptTerminalNumber = Value
			DirtyFields("ReceiptTerminalNumber") = "ReceiptTerminalNumber"
			AssignmentParams("@param_ReceiptTerminalNumber") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  Public Property TempReceiptNumber() As String
    Get
      If Not IsAffected Then
        Return m_TempReceiptNumber
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TempReceiptNumber") Then
				Throw New ExpressionFoundException("TempReceiptNumber")
			End If
			m_TempReceiptNumber = Value
			DirtyFields("TempReceiptNumber") = "TempReceiptNumber"
			AssignmentParams("@param_TempReceiptNumber") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  Public Property GrossAmount() As Double
    Get
      If Not IsAffected Then
        Return m_GrossAmount
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Double)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_GrossAmount") Then
				Throw New ExpressionFoundException("GrossAmount")
			End If
			m_GrossAmount = Value
			DirtyFields("GrossAmount") = "GrossAmount"
			AssignmentParams("@param_GrossAmount") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Stored independently. Changing GrossAmount does not recalculate TaxAmount here, nor the
  ''' reverse.
  ''' </summary>
  Public Property TaxAmount() As Double
    Get
      If Not IsAffected Then
        Return m_TaxAmount
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Double)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TaxAmount") Then
				Throw New ExpressionFoundException("TaxAmount")
			End If
			m_TaxAmount = Value
			DirtyFields("TaxAmount") = "TaxAmount"
			AssignmentParams("@param_TaxAmount") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Accepts any Double with no range check, so a value such as 150 is stored as given.
  ''' </summary>
  Public Property Bill_Receipt_DiscPercent() As Double
    Get
      If Not IsAffected Then
        Return m_Bill_Receipt_DiscPercent
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Double)
      ' This setter's If/Else is indented differently from its neighbours, but the logic is the
      ' same guard, expression check, write and dirty-marking sequence.
      If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Bill_Receipt_DiscPercent") Then
				Throw New ExpressionFoundException("Bill_Receipt_DiscPercent")
			End If
			m_Bill_Receipt_DiscPercent = Value
			DirtyFields("Bill_Receipt_DiscPercent") = "Bill_Receipt_DiscPercent"
			AssignmentParams("@param_Bill_Receipt_DiscPercent") = Value
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Not derived from Bill_Receipt_DiscPercent. Setting the percent to 10 leaves this amount at
  ''' whatever it held before, and each goes to the database only through its own parameter.
  ''' </summary>
  Public Property Bill_Receipt_DiscAmount() As Double
    Get
      If Not IsAffected Then
        Return m_Bill_Receipt_DiscAmount
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Double)
      If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Bill_Receipt_DiscAmount") Then
				Throw New ExpressionFoundException("Bill_Receipt_DiscAmount")
			End If
			m_Bill_Receipt_DiscAmount = Value
			DirtyFields("Bill_Receipt_DiscAmount") = "Bill_Receipt_DiscAmount"
			AssignmentParams("@param_Bill_Receipt_DiscAmount") = Value
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Set
  End Property

  Public Property ExcessShortageAmount() As Double
    Get
      If Not IsAffected Then
        Return m_ExcessShortageAmount
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Double)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ExcessShortageAmount") Then
				Throw New ExpressionFoundException("ExcessShortageAmount")
			End If
			m_ExcessShortageAmount = Value
			DirtyFields("ExcessShortageAmount") = "ExcessShortageAmount"
			AssignmentParams("@param_ExcessShortageAmount") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Held as its own column value. Nothing in this class computes it from GrossAmount, TaxAmount or
  ''' the discount fields.
  ''' </summary>
  Public Property Bill_Receipt_Amt() As Double
    Get
      If Not IsAffected Then
        Return m_Bill_Receipt_Amt
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Double)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Bill_Receipt_Amt") Then
				Throw New ExpressionFoundException("Bill_Receipt_Amt")
			End If
			m_Bill_Receipt_Amt = Value
			DirtyFields("Bill_Receipt_Amt") = "Bill_Receipt_Amt"
			AssignmentParams("@param_Bill_Receipt_Amt") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Plain Int32 with no check against a set of allowed modes. Whatever number is assigned is what
  ''' gets recorded.
  ''' </summary>
  Public Property PaymentMode() As Int32
    Get
      If Not IsAffected Then
        Return m_PaymentMode
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_PaymentMode") Then
				Throw New ExpressionFoundException("PaymentMode")
			End If
			m_PaymentMode = Value
			DirtyFields("PaymentMode") = "PaymentMode"
			AssignmentParams("@param_PaymentMode") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Int32 value copied as given. Like every setter here, it throws before writing if an expression
  ''' already occupies its parameter key.
  ''' </summary>
  Public Property TransactionValidity() As Int32
    Get
      If Not IsAffected Then
        Return m_TransactionValidity
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
				Throw New ExpressionFoundException("TransactionValidity")
			End If
			m_TransactionValidity = Value
			DirtyFields("TransactionValidity") = "TransactionValidity"
			AssignmentParams("@param_TransactionValidity") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' String-typed, so leading zeros and non-digit characters are kept exactly as assigned.
  ''' </summary>
  Public Property Cheque_Card_Number() As String
    Get
      If Not IsAffected Then
        Return m_Cheque_Card_Number
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Cheque_Card_Number") Then
				Throw New ExpressionFoundException("Cheque_Card_Number")
			End If
			m_Cheque_Card_Number = Value
			DirtyFields("Cheque_Card_Number") = "Cheque_Card_Number"
			AssignmentParams("@param_Cheque_Card_Number") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' DateTime member. A null Cheque_CardExpiry_Date column leaves it at DateTime.MinValue on a
  ''' fresh object.
  ''' </summary>
  Public Property Cheque_CardExpiry_Date() As DateTime
    Get
      If Not IsAffected Then
        Return m_Cheque_CardExpiry_Date
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As DateTime)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Cheque_CardExpiry_Date") Then
				Throw New ExpressionFoundException("Cheque_CardExpiry_Date")
			End If
			m_Cheque_CardExpiry_Date = Value
			DirtyFields("Cheque_CardExpiry_Date") = "Cheque_CardExpiry_Date"
			AssignmentParams("@param_Cheque_CardExpiry_Date") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' String with no length check here. Any limit comes from the column it is written to.
  ''' </summary>
  Public Property CardDetails() As String
    Get
      If Not IsAffected Then
        Return m_CardDetails
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CardDetails") Then
				Throw New ExpressionFoundException("CardDetails")
			End If
			m_CardDetails = Value
			DirtyFields("CardDetails") = "CardDetails"
			AssignmentParams("@param_CardDetails") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Separate from BilledCustomerCode. The two are loaded and dirtied independently, so they can
  ''' hold different customers.
  ''' </summary>
  Public Property CustomerCode() As Int32
    Get
      If Not IsAffected Then
        Return m_CustomerCode
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CustomerCode") Then
				Throw New ExpressionFoundException("CustomerCode")
			End If
			m_CustomerCode = Value
			DirtyFields("CustomerCode") = "CustomerCode"
			AssignmentParams("@param_CustomerCode") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Tracked apart from CollectionSalesManCode. Assigning one never touches the other's member or
  ''' parameter.
  ''' </summary>
  Public Property SalesManCode() As Int32
    Get
      If Not IsAffected Then
        Return m_SalesManCode
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_SalesManCode") Then
				Throw New ExpressionFoundException("SalesManCode")
			End If
			m_SalesManCode = Value
			DirtyFields("SalesManCode") = "SalesManCode"
			AssignmentParams("@param_SalesManCode") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Int32 code stored verbatim and added to DirtyFields on every successful set, even when the new
  ''' value equals the old one.
  ''' </summary>
  Public Property AreaCode() As Int32
    Get
      If Not IsAffected Then
        Return m_AreaCode
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_AreaCode") Then
				Throw New ExpressionFoundException("AreaCode")
			End If
			m_AreaCode = Value
			DirtyFields("AreaCode") = "AreaCode"
			AssignmentParams("@param_AreaCode") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Double amount. No comparison with the other amounts is made, so it is accepted regardless of
  ''' GrossAmount.
  ''' </summary>
  Public Property OtherCredits() As Double
    Get
      If Not IsAffected Then
        Return m_OtherCredits
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Double)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_OtherCredits") Then
				Throw New ExpressionFoundException("OtherCredits")
			End If
			m_OtherCredits = Value
			DirtyFields("OtherCredits") = "OtherCredits"
			AssignmentParams("@param_OtherCredits") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Kept alongside CancelledTime as a second DateTime. The two are read from different columns and
  ''' written under different parameters.
  ''' </summary>
  Public Property CancelledDateTime() As DateTime
    Get
      If Not IsAffected Then
        Return m_CancelledDateTime
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As DateTime)
      ' Same guard-first sequence as the other setters, only with different indentation.
      If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CancelledDateTime") Then
				Throw New ExpressionFoundException("CancelledDateTime")
			End If
			m_CancelledDateTime = Value
			DirtyFields("CancelledDateTime") = "CancelledDateTime"
			AssignmentParams("@param_CancelledDateTime") = Value
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Its own column and member. Setting CancelledDateTime does not fill this in.
  ''' </summary>
  Public Property CancelledTime() As DateTime
    Get
      If Not IsAffected Then
        Return m_CancelledTime
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As DateTime)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CancelledTime") Then
				Throw New ExpressionFoundException("CancelledTime")
			End If
			m_CancelledTime = Value
			DirtyFields("CancelledTime") = "CancelledTime"
			AssignmentParams("@param_CancelledTime") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' String member, through the shared As String on its declaration line. A null column leaves it
  ''' as Nothing.
  ''' </summary>
  Public Property CancelledUser() As String
    Get
      If Not IsAffected Then
        Return m_CancelledUser
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CancelledUser") Then
				Throw New ExpressionFoundException("CancelledUser")
			End If
			m_CancelledUser = Value
			DirtyFields("CancelledUser") = "CancelledUser"
			AssignmentParams("@param_CancelledUser") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Any string, including Nothing, is accepted and recorded for the update.
  ''' </summary>
  Public Property CancellationReason() As String
    Get
      If Not IsAffected Then
        Return m_CancellationReason
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CancellationReason") Then
				Throw New ExpressionFoundException("CancellationReason")
			End If
			m_CancellationReason = Value
			DirtyFields("CancellationReason") = "CancellationReason"
			AssignmentParams("@param_CancellationReason") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Int32 code. It is distinct from SalesManCode, so both can be set in one edit, each producing
  ''' its own parameter.
  ''' </summary>
  Public Property CollectionSalesManCode() As Int32
    Get
      If Not IsAffected Then
        Return m_CollectionSalesManCode
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CollectionSalesManCode") Then
				Throw New ExpressionFoundException("CollectionSalesManCode")
			End If
			m_CollectionSalesManCode = Value
			DirtyFields("CollectionSalesManCode") = "CollectionSalesManCode"
			AssignmentParams("@param_CollectionSalesManCode") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' A second DateTime next to Bill_Voucher_DateTime. Each maps to its own column, and neither is
  ''' derived from the other.
  ''' </summary>
  Public Property Bill_Voucher_Time() As DateTime
    Get
      If Not IsAffected Then
        Return m_Bill_Voucher_Time
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As DateTime)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Bill_Voucher_Time") Then
				Throw New ExpressionFoundException("Bill_Voucher_Time")
			End If
			m_Bill_Voucher_Time = Value
			DirtyFields("Bill_Voucher_Time") = "Bill_Voucher_Time"
			AssignmentParams("@param_Bill_Voucher_Time") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Boolean flag that starts as False. A null FAUpdatedStatus column leaves it False rather than
  ''' raising an error.
  ''' </summary>
  Public Property FAUpdatedStatus() As Boolean
    Get
      If Not IsAffected Then
        Return m_FAUpdatedStatus
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Boolean)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") Then
				Throw New ExpressionFoundException("FAUpdatedStatus")
			End If
			m_FAUpdatedStatus = Value
			DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
			AssignmentParams("@param_FAUpdatedStatus") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Independent of FAUpdatedStatus. Setting one flag does not change the other.
  ''' </summary>
  Public Property FACancelledStatus() As Boolean
    Get
      If Not IsAffected Then
        Return m_FACancelledStatus
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Boolean)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_FACancelledStatus") Then
				Throw New ExpressionFoundException("FACancelledStatus")
			End If
			m_FACancelledStatus = Value
			DirtyFields("FACancelledStatus") = "FACancelledStatus"
			AssignmentParams("@param_FACancelledStatus") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Free-text string recorded exactly as assigned.
  ''' </summary>
  Public Property Remarks() As String
    Get
      If Not IsAffected Then
        Return m_Remarks
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Remarks") Then
				Throw New ExpressionFoundException("Remarks")
			End If
			m_Remarks = Value
			DirtyFields("Remarks") = "Remarks"
			AssignmentParams("@param_Remarks") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Byte-typed like SeriesTransID, limited to 0 to 255 at the call site.
  ''' </summary>
  Public Property CardType() As Byte
    Get
      If Not IsAffected Then
        Return m_CardType
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Byte)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CardType") Then
				Throw New ExpressionFoundException("CardType")
			End If
			m_CardType = Value
			DirtyFields("CardType") = "CardType"
			AssignmentParams("@param_CardType") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' A String, unlike the Int32 customer, salesman and area codes, so its values are compared and
  ''' stored as text.
  ''' </summary>
  Public Property DivisionCode() As String
    Get
      If Not IsAffected Then
        Return m_DivisionCode
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As String)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_DivisionCode") Then
				Throw New ExpressionFoundException("DivisionCode")
			End If
			m_DivisionCode = Value
			DirtyFields("DivisionCode") = "DivisionCode"
			AssignmentParams("@param_DivisionCode") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

  ''' <summary>
  ''' Last mapped property. It is also the last column read in SetFieldValuesToFieldMembers.
  ''' </summary>
  Public Property BilledCustomerCode() As Int32
    Get
      If Not IsAffected Then
        Return m_BilledCustomerCode
      Else
        Throw New NoCurrentCPaymentInformationException
      End If
    End Get
    Set(ByVal Value As Int32)
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_BilledCustomerCode") Then
				Throw New ExpressionFoundException("BilledCustomerCode")
			End If
			m_BilledCustomerCode = Value
			DirtyFields("BilledCustomerCode") = "BilledCustomerCode"
			AssignmentParams("@param_BilledCustomerCode") = Value
		Else
			Throw New NoCurrentCPaymentInformationException
		End If
    End Set
  End Property

    #End Region

    ''' <summary>
    ''' Sets Table only after the base constructor returns, so the base does not see
    ''' "CPaymentInformation" while it is running. Protected, because the class is MustInherit and
    ''' is built only through a derived class.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection,Transaction)
	    Me.Table = "CPaymentInformation"
    End Sub

	''' <summary>
	''' Passes a condition string and a lock choice to the base. IsLockRequired defaults to False
	''' when omitted, and Transaction defaults to Nothing.
	''' </summary>
	Protected Sub New(ByVal Condition as String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing _
	, Optional ByVal IsLockRequired As Boolean= False)
		MyBase.New(Condition, Connection,Transaction,IsLockRequired)
		Me.Table = "CPaymentInformation"
	End Sub

  ''' <summary>
  ''' Copies one reader row into the members, bypassing the property setters. Loading therefore
  ''' ignores IsAffected and ExpressionParams and adds nothing to DirtyFields or AssignmentParams.
  ''' It is Overridable, so a derived class can replace or extend the mapping.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
			Try
				' Every column is looked up by name with GetOrdinal, which throws if the reader
				' has no such column. The reader's select list must therefore include all of these
				' columns.
				If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then
					' A null column is skipped and the member keeps its current value. If the same
					' object loads a second row whose TransactionNumber is null, it still shows
					' the first row's number.
					m_TransactionNumber = CType(Reader.GetValue(Reader.GetOrdinal("TransactionNumber")), Int32)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Voucher_DateTime")) Then
					m_Bill_Voucher_DateTime = CType(Reader.GetValue(Reader.GetOrdinal("Bill_Voucher_DateTime")), DateTime)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
					' CType from Object to Byte is checked at run time. A SeriesTransID of 300
					' would raise an overflow error and stop loading the remaining columns.
					m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Byte)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
					m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
					m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptUserCode")) Then
					m_ReceiptUserCode = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptUserCode")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptTerminalNumber")) Then
					m_ReceiptTerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptTerminalNumber")), Int32)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TempReceiptNumber")) Then
					m_TempReceiptNumber = CType(Reader.GetValue(Reader.GetOrdinal("TempReceiptNumber")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
					' CType converts whatever numeric type the reader returns. A Decimal column
					' holding 99.95 becomes the Double 99.95.
					m_GrossAmount = CType(Reader.GetValue(Reader.GetOrdinal("GrossAmount")), Double)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
					m_TaxAmount = CType(Reader.GetValue(Reader.GetOrdinal("TaxAmount")), Double)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_DiscPercent")) Then
					m_Bill_Receipt_DiscPercent = CType(Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_DiscPercent")), Double)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_DiscAmount")) Then
					m_Bill_Receipt_DiscAmount = CType(Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_DiscAmount")), Double)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("ExcessShortageAmount")) Then
					m_ExcessShortageAmount = CType(Reader.GetValue(Reader.GetOrdinal("ExcessShortageAmount")), Double)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_Amt")) Then
					m_Bill_Receipt_Amt = CType(Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_Amt")), Double)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
					m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), Int32)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
					m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Int32)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Cheque_Card_Number")) Then
					m_Cheque_Card_Number = CType(Reader.GetValue(Reader.GetOrdinal("Cheque_Card_Number")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Cheque_CardExpiry_Date")) Then
					' Columns are read in a fixed order. An error on any column, such as a failed
					' conversion here, leaves earlier members updated and later ones untouched.
					m_Cheque_CardExpiry_Date = CType(Reader.GetValue(Reader.GetOrdinal("Cheque_CardExpiry_Date")), DateTime)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CardDetails")) Then
					m_CardDetails = CType(Reader.GetValue(Reader.GetOrdinal("CardDetails")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then
					m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Int32)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
					m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Int32)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
					m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Int32)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredits")) Then
					m_OtherCredits = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredits")), Double)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDateTime")) Then
					m_CancelledDateTime = CType(Reader.GetValue(Reader.GetOrdinal("CancelledDateTime")), DateTime)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) Then
					m_CancelledTime = CType(Reader.GetValue(Reader.GetOrdinal("CancelledTime")), DateTime)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
					m_CancelledUser = CType(Reader.GetValue(Reader.GetOrdinal("CancelledUser")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) Then
					m_CancellationReason = CType(Reader.GetValue(Reader.GetOrdinal("CancellationReason")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionSalesManCode")) Then
					m_CollectionSalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("CollectionSalesManCode")), Int32)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Voucher_Time")) Then
					m_Bill_Voucher_Time = CType(Reader.GetValue(Reader.GetOrdinal("Bill_Voucher_Time")), DateTime)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then
					' CType to Boolean turns a non-zero numeric value into True and 0 into False,
					' as well as taking a Boolean as it is.
					m_FAUpdatedStatus = CType(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")), Boolean)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then
					m_FACancelledStatus = CType(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")), Boolean)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
					m_Remarks = CType(Reader.GetValue(Reader.GetOrdinal("Remarks")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("CardType")) Then
					' Byte conversion again, with the same 0 to 255 limit as SeriesTransID.
					m_CardType = CType(Reader.GetValue(Reader.GetOrdinal("CardType")), Byte)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
					m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
				End If				
				If Not Reader.IsDBNull(Reader.GetOrdinal("BilledCustomerCode")) Then
					' Final column, which completes the row when no exception occurred.
					m_BilledCustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("BilledCustomerCode")), Int32)
				End If				
			Catch Ex As Exception
				' Rethrows the caught exception object, so callers receive the same exception type
				' that the reader or the conversion raised.
				Throw Ex
			End Try
	End Sub
End Class
