' Holds one row of the Billpayments table as typed members for concrete subclasses, built on
' storage and change tracking inherited from GenericWrapper. Each getter returns its cached
' member. Each setter stores the value, then records the bare field name in DirtyFields and the
' value under an "@param_"-prefixed key in AssignmentParams, so the two collections are always
' written together. Both accessors refuse to work while IsAffected is True, and a setter also
' refuses when ExpressionParams already holds that field's key. SetFieldValuesToFieldMembers fills
' the members straight from an open data reader without going through the setters, so loading a
' row adds nothing to DirtyFields or AssignmentParams.
Option Strict Off
Option Explicit On

Imports System.Data

''' <summary>
''' The Serializable attribute is not inherited, so a derived class needs it as well to be
''' serializable; the private m_ members below are part of the serialized state.
''' </summary>
<Serializable()> Public MustInherit Class GenericBillPayment
    Inherits GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' Each m_ member holds the last loaded or assigned value. It starts at its type default (0,
    ''' Nothing, False or the Date default) until a reader row or a setter fills it.
    ''' </summary>
    Private m_SeriesTransID As Integer
    Private m_SeriesName As String
    Private m_TerminalNumber As Integer
    Private m_BillNumber As Integer
    Private m_BillDate As Date
    Private m_BNumber As String
    Private m_PaymentMode As String
    Private m_ModeType As String
    Private m_ModeValue As String
    ''' <summary>
    ''' Amount, ServicePerc and ServiceAmount are binary Double values, so a decimal amount such as
    ''' 0.1 may not be held exactly; nothing in this class rounds them.
    ''' </summary>
    Private m_Amount As Double
    Private m_TransactionValidity As Integer
    Private m_ReturnAdjusted As Boolean
    ''' <summary>
    ''' Coupon_SlipNo and Card_ChequeNo are 64-bit Long values, wider than the Integer members
    ''' around them.
    ''' </summary>
    Private m_Coupon_SlipNo As Long
    Private m_Card_ChequeNo As Long
    Private m_ServicePerc As Double
    Private m_ServiceAmount As Double
    Private m_ChequeDate As Date
    Private m_IsPaymentInDetail As Boolean
    ''' <summary>
    ''' A Byte holds only 0 to 255, so a larger stored value fails to convert during loading.
    ''' </summary>
    Private m_Station As Byte
    Private m_CollectingBank As Integer
    Private m_BillTime As Date
    Private m_CurrencyDenomination As String
#End Region

    ' Instantiates a transaction entity using a connection
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The base constructor runs first, so Table is still unset while MyBase.New executes; only
        ' code that runs after construction sees "Billpayments".
        MyBase.New(Connection, Transaction)
        Table = "Billpayments"
    End Sub

    ' Instantiates a transaction entity using the Condition provided and a connection
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are passed to GenericWrapper unchanged; this
        ' class does not use them itself.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors must assign the same table name, so change both strings together.
        Table = "Billpayments"
    End Sub

#Region "Field Members Accessors"
    ''Field Name:      SeriesTransID
    ''Type:            Integer numeric
    Public Property SeriesTransID() As Integer
        Get
            ' Every getter follows this guard: while IsAffected is True, reading throws
            ' NoCurrentBillPaymentException instead of returning the member.
            If Not (IsAffected) Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Integer)
            ' IsAffected is checked before ExpressionParams, so on an affected object the setter
            ' throws NoCurrentBillPaymentException even when an expression is also registered for
            ' the field.
            If Not (IsAffected) Then
                ' A field already bound to an expression cannot also take a plain value. The key
                ' must be exactly "@param_" plus the field name, the same string later written to
                ' AssignmentParams.
                If (ExpressionParams.ContainsKey("@param_SeriesTransID")) Then
                    Throw New ExpressionFoundException("SeriesTransID")
                Else

                    ' The member is updated before the two collections, so if writing to either
                    ' collection throws, the member already holds the new value.
                    m_SeriesTransID = Value
                    ' The write is by key, not appended: setting 5 and then 7 writes twice to
                    ' "SeriesTransID" here and to "@param_SeriesTransID" below, and the second
                    ' write carries 7.
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    ' AssignmentParams receives the raw value under the prefixed key, while
                    ' DirtyFields maps the bare name to itself.
                    AssignmentParams("@param_SeriesTransID") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The same guard-then-record pattern applies here. A Nothing value is accepted and stored in
    ''' the member and both collections without a check.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not (IsAffected) Then
                Return m_SeriesName
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SeriesName")) Then
                    Throw New ExpressionFoundException("SeriesName")
                Else

                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    AssignmentParams("@param_SeriesName") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A NULL TerminalNumber column on load leaves this member at 0, or at whatever value it held
    ''' before.
    ''' </summary>
    Public Property TerminalNumber() As Integer
        Get
            If Not (IsAffected) Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TerminalNumber")) Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else

                    m_TerminalNumber = Value
                    DirtyFields("TerminalNumber") = "TerminalNumber"
                    AssignmentParams("@param_TerminalNumber") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillNumber is an Integer, so a stored value outside the Integer range raises an overflow on
    ''' load rather than being truncated.
    ''' </summary>
    Public Property BillNumber() As Integer
        Get
            If Not (IsAffected) Then
                Return m_BillNumber
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BillNumber")) Then
                    Throw New ExpressionFoundException("BillNumber")
                Else

                    m_BillNumber = Value
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The full Date is stored as given, and no time part is stripped on set or on load.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If Not (IsAffected) Then
                Return m_BillDate
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BillDate")) Then
                    Throw New ExpressionFoundException("BillDate")
                Else

                    m_BillDate = Value
                    DirtyFields("BillDate") = "BillDate"
                    AssignmentParams("@param_BillDate") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BNumber is kept as a String with no length or format check before it reaches
    ''' AssignmentParams.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If Not (IsAffected) Then
                Return m_BNumber
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BNumber")) Then
                    Throw New ExpressionFoundException("BNumber")
                Else

                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' PaymentMode, ModeType and ModeValue are free strings, and nothing here checks them against
    ''' each other.
    ''' </summary>
    Public Property PaymentMode() As String
        Get
            If Not (IsAffected) Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_PaymentMode")) Then
                    Throw New ExpressionFoundException("PaymentMode")
                Else

                    m_PaymentMode = Value
                    DirtyFields("PaymentMode") = "PaymentMode"
                    AssignmentParams("@param_PaymentMode") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    Public Property ModeType() As String
        Get
            If Not (IsAffected) Then
                Return m_ModeType
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ModeType")) Then
                    Throw New ExpressionFoundException("ModeType")
                Else

                    m_ModeType = Value
                    DirtyFields("ModeType") = "ModeType"
                    AssignmentParams("@param_ModeType") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both an empty string and Nothing are accepted and stored as given, so the two stay distinct.
    ''' </summary>
    Public Property ModeValue() As String
        Get
            If Not (IsAffected) Then
                Return m_ModeValue
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ModeValue")) Then
                    Throw New ExpressionFoundException("ModeValue")
                Else

                    m_ModeValue = Value
                    DirtyFields("ModeValue") = "ModeValue"
                    AssignmentParams("@param_ModeValue") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Double is accepted, including negative values, NaN and infinity, because no check is
    ''' made before storing.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Not (IsAffected) Then
                Return m_Amount
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Amount")) Then
                    Throw New ExpressionFoundException("Amount")
                Else

                    m_Amount = Value
                    DirtyFields("Amount") = "Amount"
                    AssignmentParams("@param_Amount") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TransactionValidity is a plain Integer, and the setter places no range on it.
    ''' </summary>
    Public Property TransactionValidity() As Integer
        Get
            If Not (IsAffected) Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransactionValidity")) Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else

                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' On load, CType to Boolean turns a numeric column into True for any nonzero value and False
    ''' only for 0.
    ''' </summary>
    Public Property ReturnAdjusted() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_ReturnAdjusted
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ReturnAdjusted")) Then
                    Throw New ExpressionFoundException("ReturnAdjusted")
                Else

                    m_ReturnAdjusted = Value
                    DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
                    AssignmentParams("@param_ReturnAdjusted") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' On load, the column value is converted to a 64-bit Long, which fails only when it cannot
    ''' fit.
    ''' </summary>
    Public Property Coupon_SlipNo() As Long
        Get
            If Not (IsAffected) Then
                Return m_Coupon_SlipNo
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Long)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Coupon_SlipNo")) Then
                    Throw New ExpressionFoundException("Coupon_SlipNo")
                Else

                    m_Coupon_SlipNo = Value
                    DirtyFields("Coupon_SlipNo") = "Coupon_SlipNo"
                    AssignmentParams("@param_Coupon_SlipNo") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Card_ChequeNo uses the same Long handling as Coupon_SlipNo but has its own member and keys.
    ''' </summary>
    Public Property Card_ChequeNo() As Long
        Get
            If Not (IsAffected) Then
                Return m_Card_ChequeNo
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Long)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Card_ChequeNo")) Then
                    Throw New ExpressionFoundException("Card_ChequeNo")
                Else

                    m_Card_ChequeNo = Value
                    DirtyFields("Card_ChequeNo") = "Card_ChequeNo"
                    AssignmentParams("@param_Card_ChequeNo") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' ServicePerc and ServiceAmount are stored separately. Nothing here derives one from the other
    ''' or from Amount, so callers must keep them consistent.
    ''' </summary>
    Public Property ServicePerc() As Double
        Get
            If Not (IsAffected) Then
                Return m_ServicePerc
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ServicePerc")) Then
                    Throw New ExpressionFoundException("ServicePerc")
                Else

                    m_ServicePerc = Value
                    DirtyFields("ServicePerc") = "ServicePerc"
                    AssignmentParams("@param_ServicePerc") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting ServiceAmount recomputes nothing and marks only "ServiceAmount" as changed.
    ''' </summary>
    Public Property ServiceAmount() As Double
        Get
            If Not (IsAffected) Then
                Return m_ServiceAmount
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Double)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ServiceAmount")) Then
                    Throw New ExpressionFoundException("ServiceAmount")
                Else

                    m_ServiceAmount = Value
                    DirtyFields("ServiceAmount") = "ServiceAmount"
                    AssignmentParams("@param_ServiceAmount") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Date cannot be Nothing-valued in the database sense, so a NULL ChequeDate column leaves
    ''' the previous or default Date in place rather than clearing it.
    ''' </summary>
    Public Property ChequeDate() As Date
        Get
            If Not (IsAffected) Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_ChequeDate")) Then
                    Throw New ExpressionFoundException("ChequeDate")
                Else

                    m_ChequeDate = Value
                    DirtyFields("ChequeDate") = "ChequeDate"
                    AssignmentParams("@param_ChequeDate") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' On load, IsPaymentInDetail uses the same nonzero-is-True conversion as ReturnAdjusted.
    ''' </summary>
    Public Property IsPaymentInDetail() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_IsPaymentInDetail
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_IsPaymentInDetail")) Then
                    Throw New ExpressionFoundException("IsPaymentInDetail")
                Else

                    m_IsPaymentInDetail = Value
                    DirtyFields("IsPaymentInDetail") = "IsPaymentInDetail"
                    AssignmentParams("@param_IsPaymentInDetail") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' With Option Strict Off, a caller may pass an Integer here; it is narrowed implicitly, so 300
    ''' raises an OverflowException while 200 is stored.
    ''' </summary>
    Public Property Station() As Byte
        Get
            If Not (IsAffected) Then
                Return m_Station
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Byte)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Station")) Then
                    Throw New ExpressionFoundException("Station")
                Else

                    m_Station = Value
                    DirtyFields("Station") = "Station"
                    AssignmentParams("@param_Station") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CollectingBank accepts any Integer, with no lookup or range check in this class.
    ''' </summary>
    Public Property CollectingBank() As Integer
        Get
            If Not (IsAffected) Then
                Return m_CollectingBank
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CollectingBank")) Then
                    Throw New ExpressionFoundException("CollectingBank")
                Else

                    m_CollectingBank = Value
                    DirtyFields("CollectingBank") = "CollectingBank"
                    AssignmentParams("@param_CollectingBank") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillTime and BillDate are loaded and set independently, and neither is combined with the
    ''' other here.
    ''' </summary>
    Public Property BillTime() As Date
        Get
            If Not (IsAffected) Then
                Return m_BillTime
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As Date)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_BillTime")) Then
                    Throw New ExpressionFoundException("BillTime")
                Else

                    m_BillTime = Value
                    DirtyFields("BillTime") = "BillTime"
                    AssignmentParams("@param_BillTime") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' CurrencyDenomination is the last column mapped. Adding a column needs a member, a property
    ''' in this pattern and a matching block in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property CurrencyDenomination() As String
        Get
            If Not (IsAffected) Then
                Return m_CurrencyDenomination
            Else
                Throw New NoCurrentBillPaymentException()
            End If

        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_CurrencyDenomination")) Then
                    Throw New ExpressionFoundException("CurrencyDenomination")
                Else

                    m_CurrencyDenomination = Value
                    DirtyFields("CurrencyDenomination") = "CurrencyDenomination"
                    AssignmentParams("@param_CurrencyDenomination") = Value

                End If
            Else
                Throw New NoCurrentBillPaymentException()
            End If
        End Set
    End Property

#End Region

    ' Sets the values retrieved from the database to their corresponding members
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Each column is found by name through GetOrdinal, so the reader must expose every one of
        ' them. If a column is missing, GetOrdinal throws, the members already read keep their new
        ' values, and the exception is rethrown to the caller.
        Try
            ' A NULL column is skipped rather than reset, so reusing an object for a second row
            ' can keep values from the first row in those members.
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID"))) Then
                ' CType on the Object returned by GetValue uses VB conversion rules. A Decimal
                ' 12.5 becomes 12 and 13.5 becomes 14, because conversion to Integer rounds half
                ' to even.
                m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("SeriesName"))) Then
                m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber"))) Then
                m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BillNumber"))) Then
                m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BillDate"))) Then
                ' When the column comes back as text, CType to Date parses it using the current
                ' culture's date rules.
                m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BNumber"))) Then
                m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("PaymentMode"))) Then
                m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModeType"))) Then
                m_ModeType = CType(Reader.GetValue(Reader.GetOrdinal("ModeType")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ModeValue"))) Then
                m_ModeValue = CType(Reader.GetValue(Reader.GetOrdinal("ModeValue")), String)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Amount"))) Then
                ' A Decimal column converted to Double may lose digits beyond Double precision.
                m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity"))) Then
                m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted"))) Then
                ' A numeric column converts to True for any nonzero value.
                m_ReturnAdjusted = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAdjusted")), Boolean)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Coupon_SlipNo"))) Then
                m_Coupon_SlipNo = CType(Reader.GetValue(Reader.GetOrdinal("Coupon_SlipNo")), Long)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Card_ChequeNo"))) Then
                m_Card_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("Card_ChequeNo")), Long)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ServicePerc"))) Then
                m_ServicePerc = CType(Reader.GetValue(Reader.GetOrdinal("ServicePerc")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ServiceAmount"))) Then
                m_ServiceAmount = CType(Reader.GetValue(Reader.GetOrdinal("ServiceAmount")), Double)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("ChequeDate"))) Then
                m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("IsPaymentInDetail"))) Then
                m_IsPaymentInDetail = CType(Reader.GetValue(Reader.GetOrdinal("IsPaymentInDetail")), Boolean)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("Station"))) Then
                ' A value below 0 or above 255 raises an OverflowException here, which ends
                ' loading for the remaining columns.
                m_Station = CType(Reader.GetValue(Reader.GetOrdinal("Station")), Byte)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CollectingBank"))) Then
                m_CollectingBank = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBank")), Integer)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("BillTime"))) Then
                m_BillTime = CType(Reader.GetValue(Reader.GetOrdinal("BillTime")), Date)
            End If
            If Not (Reader.IsDBNull(Reader.GetOrdinal("CurrencyDenomination"))) Then
                ' The String conversion keeps an empty string as empty, while a NULL column leaves
                ' the previous value.
                m_CurrencyDenomination = CType(Reader.GetValue(Reader.GetOrdinal("CurrencyDenomination")), String)
            End If
        Catch ex As Exception : Throw ex : End Try
    End Sub

End Class
