' Represents one record of the SPaymentInformation table as private typed fields, exposed through
' properties that work only while the base class flag IsAffected is False and otherwise throw
' NoCurrentSPaymentInformationException. Each setter first refuses with ExpressionFoundException
' if ExpressionParams already holds its "@param_<Name>" key. It then writes the field, records the
' column name in DirtyFields and puts the value in AssignmentParams under that key. Loading runs
' the other way: SetFieldValuesToFieldMembers copies columns from an IDataReader straight into the
' fields and bypasses the setters, so loaded values are neither marked dirty nor queued as
' parameters.
Imports System
Imports System.Data

''' <summary>
''' Serializable lets the runtime serializer include the private m_ fields, so a serialized instance
''' carries its current values. MustInherit means only a derived class can be created, and only
''' through the two protected constructors below.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSPaymentInformation
   Inherits GenericWrapper

#Region "Fields"
   ''' <summary>
   ''' Each backing field holds the last value loaded from the reader or assigned through its
   ''' property. Until one of those happens it keeps its type default: Nothing for String, 0 for
   ''' numeric types, False for Boolean, and midnight of 1 January of year 1 for Date.
   ''' </summary>
   Private m_TransactionNumber As String
   ''' <summary>
   ''' Inv_Voucher_DateTime and Inv_Voucher_Time further down are separate Date fields, each filled
   ''' from its own column; no code here derives one from the other.
   ''' </summary>
   Private m_Inv_Voucher_DateTime As Date
   ''' <summary>
   ''' Byte limits this value to 0 through 255, and the loader's CByte conversion throws
   ''' OverflowException for a column value outside that range, e.g. 300.
   ''' </summary>
   Private m_SeriesTransID As Byte
   Private m_SeriesName As String
   Private m_TransNo As String
   Private m_InvoiceNo As String
   Private m_InvoiceDate As Date
   Private m_PaidUserCode As String
   Private m_PaidTerminalNumber As Integer
   Private m_TempVoucherNumber As String
   ''' <summary>
   ''' The money amounts are Doubles, filled with CDbl and queued as Double. Nothing in this class
   ''' computes one amount from another, so GrossAmount, TaxAmount, the discounts and
   ''' Inv_Voucher_Amt agree only if whoever sets them keeps them in agreement.
   ''' </summary>
   Private m_GrossAmount As Double
   Private m_TaxAmount As Double
   ''' <summary>
   ''' A discount percentage and a discount amount are both stored, and no code here ties them
   ''' together. Changing one through its property leaves the other as it was.
   ''' </summary>
   Private m_Inv_Voucher_DiscPercent As Double
   Private m_Inv_Voucher_DiscAmount As Double
   Private m_ExcessShortageAmount As Double
   Private m_Inv_Voucher_Amt As Double
   Private m_PaymentMode As Integer
   Private m_TransactionValidity As Integer
   Private m_Cheque_Card_Number As String
   Private m_Cheque_CardExpiry_Date As Date
   Private m_CardDetails As String
   Private m_SupplierCode As String
   Private m_AreaCode As Integer
   Private m_OtherCredits As Double
   ''' <summary>
   ''' CancelledDate, CancelledTime, CancelledUser and CancellationReason are plain fields like the
   ''' rest; the class has no rule that they be set together.
   ''' </summary>
   Private m_CancelledDate As Date
   Private m_CancelledTime As Date
   Private m_CancelledUser As String
   Private m_CancellationReason As String
   Private m_SalesManCode As String
   ''' <summary>
   ''' Booleans default to False and stay at their previous value when the column is NULL on load,
   ''' because the loader skips NULL columns rather than resetting them.
   ''' </summary>
   Private m_FAUpdatedStatus As Boolean
   Private m_FACancelledStatus As Boolean
   Private m_Inv_Voucher_Time As Date
   Private m_Remarks As String
#End Region

#Region "Properties"
   ''' <summary>
   ''' Every property in this region has the same shape as this one. The getter returns the field
   ''' only while IsAffected is False. The setter checks IsAffected, then the expression clash, then
   ''' writes the field and both tracking collections. A new column needs this block repeated with
   ''' its name in all four places, plus a matching read in SetFieldValuesToFieldMembers.
   ''' </summary>
   Public Property TransactionNumber() As String
       Get
           ' When IsAffected is True the getter skips the Return and falls through to the Throw,
           ' so callers get an exception instead of the field's value.
           If Not IsAffected Then
               Return m_TransactionNumber
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As String)
           ' The IsAffected test comes first, so on an affected instance nothing is written, not
           ' even the field.
           If Not IsAffected Then
               ' A column can be set either by a plain value or by an expression registered in
               ' ExpressionParams under the same "@param_" key. This check throws before any state
               ' changes, so both kinds of assignment never end up queued for TransactionNumber.
               If ExpressionParams.ContainsKey("@param_TransactionNumber") Then
                   Throw New ExpressionFoundException("TransactionNumber")
               End If
               ' The same keys are written on every call, so setting the property twice gives one
               ' DirtyFields key and the later value under the parameter key. For example, setting
               ' "A" then "B" leaves "B" queued.
               m_TransactionNumber = Value
               ' DirtyFields uses the column name as both key and value, which makes it a set of
               ' the column names changed since loading.
               DirtyFields("TransactionNumber") = "TransactionNumber"
               ' The value queued under "@param_TransactionNumber" is exactly what was passed in,
               ' Nothing or an empty string included; the setter checks neither.
               AssignmentParams("@param_TransactionNumber") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' Date setters accept any Date, including the type's default minimum value, and queue it
   ''' unchanged in AssignmentParams.
   ''' </summary>
   Public Property Inv_Voucher_DateTime() As Date
       Get
           If Not IsAffected Then
               Return m_Inv_Voucher_DateTime
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Date)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_Inv_Voucher_DateTime") Then
                   Throw New ExpressionFoundException("Inv_Voucher_DateTime")
               End If
               m_Inv_Voucher_DateTime = Value
               DirtyFields("Inv_Voucher_DateTime") = "Inv_Voucher_DateTime"
               AssignmentParams("@param_Inv_Voucher_DateTime") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' The parameter is a Byte, so a value outside 0 through 255 fails at the caller's conversion
   ''' and never reaches this setter.
   ''' </summary>
   Public Property SeriesTransID() As Byte
       Get
           If Not IsAffected Then
               Return m_SeriesTransID
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Byte)
           If Not IsAffected Then
               ' The exception is given the property name without the "@param_" prefix, unlike the
               ' key tested just above.
               If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                   Throw New ExpressionFoundException("SeriesTransID")
               End If
               m_SeriesTransID = Value
               DirtyFields("SeriesTransID") = "SeriesTransID"
               AssignmentParams("@param_SeriesTransID") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' SeriesName and SeriesTransID are separate columns; setting one neither changes nor marks the
   ''' other.
   ''' </summary>
   Public Property SeriesName() As String
       Get
           If Not IsAffected Then
               Return m_SeriesName
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property TransNo() As String
       Get
           If Not IsAffected Then
               Return m_TransNo
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property InvoiceNo() As String
       Get
           If Not IsAffected Then
               Return m_InvoiceNo
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As String)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_InvoiceNo") Then
                   Throw New ExpressionFoundException("InvoiceNo")
               End If
               m_InvoiceNo = Value
               DirtyFields("InvoiceNo") = "InvoiceNo"
               AssignmentParams("@param_InvoiceNo") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' InvoiceDate and InvoiceNo are independent; setting one marks only its own column dirty.
   ''' </summary>
   Public Property InvoiceDate() As Date
       Get
           If Not IsAffected Then
               Return m_InvoiceDate
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Date)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                   Throw New ExpressionFoundException("InvoiceDate")
               End If
               m_InvoiceDate = Value
               DirtyFields("InvoiceDate") = "InvoiceDate"
               AssignmentParams("@param_InvoiceDate") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property PaidUserCode() As String
       Get
           If Not IsAffected Then
               Return m_PaidUserCode
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As String)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_PaidUserCode") Then
                   Throw New ExpressionFoundException("PaidUserCode")
               End If
               m_PaidUserCode = Value
               DirtyFields("PaidUserCode") = "PaidUserCode"
               AssignmentParams("@param_PaidUserCode") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' PaidTerminalNumber, PaymentMode, TransactionValidity and AreaCode are Integers with no range
   ''' check here, so any Integer, negative included, is stored and queued.
   ''' </summary>
   Public Property PaidTerminalNumber() As Integer
       Get
           If Not IsAffected Then
               Return m_PaidTerminalNumber
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_PaidTerminalNumber") Then
                   Throw New ExpressionFoundException("PaidTerminalNumber")
               End If
               m_PaidTerminalNumber = Value
               DirtyFields("PaidTerminalNumber") = "PaidTerminalNumber"
               AssignmentParams("@param_PaidTerminalNumber") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property TempVoucherNumber() As String
       Get
           If Not IsAffected Then
               Return m_TempVoucherNumber
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As String)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_TempVoucherNumber") Then
                   Throw New ExpressionFoundException("TempVoucherNumber")
               End If
               m_TempVoucherNumber = Value
               DirtyFields("TempVoucherNumber") = "TempVoucherNumber"
               AssignmentParams("@param_TempVoucherNumber") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' Amount setters store the Double as given; zero, negative values and NaN all pass through
   ''' unchanged.
   ''' </summary>
   Public Property GrossAmount() As Double
       Get
           If Not IsAffected Then
               Return m_GrossAmount
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property TaxAmount() As Double
       Get
           If Not IsAffected Then
               Return m_TaxAmount
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' The percentage is stored as given, with no clamp to the range 0 through 100.
   ''' </summary>
   Public Property Inv_Voucher_DiscPercent() As Double
       Get
           If Not IsAffected Then
               Return m_Inv_Voucher_DiscPercent
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Double)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_Inv_Voucher_DiscPercent") Then
                   Throw New ExpressionFoundException("Inv_Voucher_DiscPercent")
               End If
               m_Inv_Voucher_DiscPercent = Value
               DirtyFields("Inv_Voucher_DiscPercent") = "Inv_Voucher_DiscPercent"
               AssignmentParams("@param_Inv_Voucher_DiscPercent") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property Inv_Voucher_DiscAmount() As Double
       Get
           If Not IsAffected Then
               Return m_Inv_Voucher_DiscAmount
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Double)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_Inv_Voucher_DiscAmount") Then
                   Throw New ExpressionFoundException("Inv_Voucher_DiscAmount")
               End If
               m_Inv_Voucher_DiscAmount = Value
               DirtyFields("Inv_Voucher_DiscAmount") = "Inv_Voucher_DiscAmount"
               AssignmentParams("@param_Inv_Voucher_DiscAmount") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property ExcessShortageAmount() As Double
       Get
           If Not IsAffected Then
               Return m_ExcessShortageAmount
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property Inv_Voucher_Amt() As Double
       Get
           If Not IsAffected Then
               Return m_Inv_Voucher_Amt
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Double)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_Inv_Voucher_Amt") Then
                   Throw New ExpressionFoundException("Inv_Voucher_Amt")
               End If
               m_Inv_Voucher_Amt = Value
               DirtyFields("Inv_Voucher_Amt") = "Inv_Voucher_Amt"
               AssignmentParams("@param_Inv_Voucher_Amt") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' PaymentMode is a plain Integer; no enumeration or lookup here restricts which values it may
   ''' take.
   ''' </summary>
   Public Property PaymentMode() As Integer
       Get
           If Not IsAffected Then
               Return m_PaymentMode
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                   Throw New ExpressionFoundException("PaymentMode")
               End If
               m_PaymentMode = Value
               DirtyFields("PaymentMode") = "PaymentMode"
               AssignmentParams("@param_PaymentMode") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' The setter never compares the new value with the old one, so assigning the value already held
   ''' still marks the column dirty and queues the parameter.
   ''' </summary>
   Public Property TransactionValidity() As Integer
       Get
           If Not IsAffected Then
               Return m_TransactionValidity
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                   Throw New ExpressionFoundException("TransactionValidity")
               End If
               m_TransactionValidity = Value
               DirtyFields("TransactionValidity") = "TransactionValidity"
               AssignmentParams("@param_TransactionValidity") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property Cheque_Card_Number() As String
       Get
           If Not IsAffected Then
               Return m_Cheque_Card_Number
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property Cheque_CardExpiry_Date() As Date
       Get
           If Not IsAffected Then
               Return m_Cheque_CardExpiry_Date
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Date)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_Cheque_CardExpiry_Date") Then
                   Throw New ExpressionFoundException("Cheque_CardExpiry_Date")
               End If
               m_Cheque_CardExpiry_Date = Value
               DirtyFields("Cheque_CardExpiry_Date") = "Cheque_CardExpiry_Date"
               AssignmentParams("@param_Cheque_CardExpiry_Date") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' CardDetails and Cheque_Card_Number are stored and queued as plain strings, exactly as
   ''' received.
   ''' </summary>
   Public Property CardDetails() As String
       Get
           If Not IsAffected Then
               Return m_CardDetails
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property SupplierCode() As String
       Get
           If Not IsAffected Then
               Return m_SupplierCode
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As String)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_SupplierCode") Then
                   Throw New ExpressionFoundException("SupplierCode")
               End If
               m_SupplierCode = Value
               DirtyFields("SupplierCode") = "SupplierCode"
               AssignmentParams("@param_SupplierCode") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property AreaCode() As Integer
       Get
           If Not IsAffected Then
               Return m_AreaCode
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Integer)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_AreaCode") Then
                   Throw New ExpressionFoundException("AreaCode")
               End If
               m_AreaCode = Value
               DirtyFields("AreaCode") = "AreaCode"
               AssignmentParams("@param_AreaCode") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property OtherCredits() As Double
       Get
           If Not IsAffected Then
               Return m_OtherCredits
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' CancelledDate and CancelledTime are set independently; assigning only one queues only that
   ''' column.
   ''' </summary>
   Public Property CancelledDate() As Date
       Get
           If Not IsAffected Then
               Return m_CancelledDate
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Date)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_CancelledDate") Then
                   Throw New ExpressionFoundException("CancelledDate")
               End If
               m_CancelledDate = Value
               DirtyFields("CancelledDate") = "CancelledDate"
               AssignmentParams("@param_CancelledDate") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property CancelledTime() As Date
       Get
           If Not IsAffected Then
               Return m_CancelledTime
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Date)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_CancelledTime") Then
                   Throw New ExpressionFoundException("CancelledTime")
               End If
               m_CancelledTime = Value
               DirtyFields("CancelledTime") = "CancelledTime"
               AssignmentParams("@param_CancelledTime") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property CancelledUser() As String
       Get
           If Not IsAffected Then
               Return m_CancelledUser
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' CancellationReason accepts any string, empty included, and is queued without trimming.
   ''' </summary>
   Public Property CancellationReason() As String
       Get
           If Not IsAffected Then
               Return m_CancellationReason
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property SalesManCode() As String
       Get
           If Not IsAffected Then
               Return m_SalesManCode
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As String)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_SalesManCode") Then
                   Throw New ExpressionFoundException("SalesManCode")
               End If
               m_SalesManCode = Value
               DirtyFields("SalesManCode") = "SalesManCode"
               AssignmentParams("@param_SalesManCode") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' The Boolean is queued as given in AssignmentParams; how it becomes a column value is decided
   ''' outside this class.
   ''' </summary>
   Public Property FAUpdatedStatus() As Boolean
       Get
           If Not IsAffected Then
               Return m_FAUpdatedStatus
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property FACancelledStatus() As Boolean
       Get
           If Not IsAffected Then
               Return m_FACancelledStatus
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   Public Property Inv_Voucher_Time() As Date
       Get
           If Not IsAffected Then
               Return m_Inv_Voucher_Time
           End If
           Throw New NoCurrentSPaymentInformationException()
       End Get
       Set(ByVal Value As Date)
           If Not IsAffected Then
               If ExpressionParams.ContainsKey("@param_Inv_Voucher_Time") Then
                   Throw New ExpressionFoundException("Inv_Voucher_Time")
               End If
               m_Inv_Voucher_Time = Value
               DirtyFields("Inv_Voucher_Time") = "Inv_Voucher_Time"
               AssignmentParams("@param_Inv_Voucher_Time") = Value
           Else
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property

   ''' <summary>
   ''' Remarks is the last column in both the property list and the loader; the two lists follow the
   ''' same order, so they can be checked side by side.
   ''' </summary>
   Public Property Remarks() As String
       Get
           If Not IsAffected Then
               Return m_Remarks
           End If
           Throw New NoCurrentSPaymentInformationException()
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
               Throw New NoCurrentSPaymentInformationException()
           End If
       End Set
   End Property
#End Region

#Region "Constructors"
   ''' <summary>
   ''' Hands the connection and the optional transaction to GenericWrapper; Transaction is Nothing
   ''' when the caller leaves it out.
   ''' </summary>
   Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
       MyBase.New(Connection,Transaction)
       ' Table is assigned only after MyBase.New returns, so the base constructor runs before
       ' Table holds "SPaymentInformation".
       Table = "SPaymentInformation"

   End Sub
   ''' <summary>
   ''' Adds a Condition string and an IsLockRequired flag, False by default, and passes both
   ''' unchanged to the base constructor along with the connection and transaction.
   ''' </summary>
   Protected Sub New(ByVal Condition As String,ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
       MyBase.New(Condition, Connection, Transaction, IsLockRequired)
       ' Uses the same Table assignment as the other constructor, so both creation paths point the
       ' instance at the same table.
       Table = "SPaymentInformation"

   End Sub
#End Region

#Region "Overridables"
   ''' <summary>
   ''' Reads the reader's current row into the backing fields one column at a time, in a fixed
   ''' order. The reader must already be on a row, and every name used must be in its result set,
   ''' because IDataReader.GetOrdinal throws for an unknown name. A NULL column leaves its field
   ''' untouched, so a reused instance keeps the earlier value and a fresh one keeps the type
   ''' default.
   ''' </summary>
   Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
       Try
           ' GetOrdinal runs twice per column, once for the NULL test and once for GetValue; both
           ' calls look up the same name and give the same index.
           If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) Then
               ' CStr converts whatever object the provider returns, so a numeric value such as 42
               ' would become "42".
               m_TransactionNumber = CStr(Reader.GetValue(Reader.GetOrdinal("TransactionNumber")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_DateTime")) Then
               ' CDate takes a Date value directly but parses a string using the current culture.
               ' A text column in day-month order would therefore read differently on a machine
               ' set to month-day order.
               m_Inv_Voucher_DateTime = CDate(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_DateTime")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
               ' CByte rounds a fractional value to the nearest integer, sending halves to the
               ' even neighbour (2.5 becomes 2). It throws OverflowException outside 0 through
               ' 255.
               m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
               m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
               m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNo")) Then
               m_InvoiceNo = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceNo")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
               m_InvoiceDate = CDate(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("PaidUserCode")) Then
               m_PaidUserCode = CStr(Reader.GetValue(Reader.GetOrdinal("PaidUserCode")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("PaidTerminalNumber")) Then
               ' CInt rounds halves to the even neighbour, e.g. 3.5 becomes 4 and 2.5 becomes 2,
               ' and throws OverflowException beyond the Integer range.
               m_PaidTerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("PaidTerminalNumber")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("TempVoucherNumber")) Then
               m_TempVoucherNumber = CStr(Reader.GetValue(Reader.GetOrdinal("TempVoucherNumber")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) Then
               ' CDbl turns a database decimal into the nearest binary Double, so an exact decimal
               ' such as 0.1 is held only approximately after loading.
               m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) Then
               m_TaxAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TaxAmount")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_DiscPercent")) Then
               m_Inv_Voucher_DiscPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_DiscPercent")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_DiscAmount")) Then
               m_Inv_Voucher_DiscAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_DiscAmount")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("ExcessShortageAmount")) Then
               m_ExcessShortageAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ExcessShortageAmount")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_Amt")) Then
               m_Inv_Voucher_Amt = CDbl(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_Amt")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then
               m_PaymentMode = CInt(Reader.GetValue(Reader.GetOrdinal("PaymentMode")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then
               ' TransactionValidity goes through CInt like the other Integer columns, with the
               ' same rounding and overflow rules.
               m_TransactionValidity = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Cheque_Card_Number")) Then
               m_Cheque_Card_Number = CStr(Reader.GetValue(Reader.GetOrdinal("Cheque_Card_Number")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Cheque_CardExpiry_Date")) Then
               m_Cheque_CardExpiry_Date = CDate(Reader.GetValue(Reader.GetOrdinal("Cheque_CardExpiry_Date")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("CardDetails")) Then
               m_CardDetails = CStr(Reader.GetValue(Reader.GetOrdinal("CardDetails")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
               m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then
               m_AreaCode = CInt(Reader.GetValue(Reader.GetOrdinal("AreaCode")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredits")) Then
               m_OtherCredits = CDbl(Reader.GetValue(Reader.GetOrdinal("OtherCredits")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledDate")) Then
               m_CancelledDate = CDate(Reader.GetValue(Reader.GetOrdinal("CancelledDate")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) Then
               m_CancelledTime = CDate(Reader.GetValue(Reader.GetOrdinal("CancelledTime")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) Then
               m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) Then
               m_CancellationReason = CStr(Reader.GetValue(Reader.GetOrdinal("CancellationReason")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then
               m_SalesManCode = CStr(Reader.GetValue(Reader.GetOrdinal("SalesManCode")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) Then
               ' CBool maps any nonzero number to True and zero to False; for example, a column
               ' holding 1 gives True. A string converts only if it reads "True", "False" or a
               ' number.
               m_FAUpdatedStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) Then
               m_FACancelledStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Inv_Voucher_Time")) Then
               ' Inv_Voucher_Time is read on its own, with no link to the Inv_Voucher_DateTime
               ' value read earlier.
               m_Inv_Voucher_Time = CDate(Reader.GetValue(Reader.GetOrdinal("Inv_Voucher_Time")))
           End If
           If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
               ' String columns keep whatever text the provider returns, empty strings included;
               ' only NULL is skipped.
               m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
           End If
       Catch ex As Exception
           ' Any lookup or conversion failure reaches the caller. Fields assigned before the
           ' failing column keep their new values, and the ones after it keep their old values.
           Throw ex
       End Try
   End Sub
#End Region


End Class
