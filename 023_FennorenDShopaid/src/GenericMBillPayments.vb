Imports System
Imports System.Data
Imports Fennoren
Imports Fennoren.Win.ShopaidExceptions

''' <summary>
''' Base record for the MBillPayments table. Every property follows one pattern. Reads and
''' writes throw NoCurrentMBillPaymentsException while IsAffected is True. A write is refused
''' when the column is already bound to an expression. An accepted write is recorded in
''' DirtyFields and AssignmentParams.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericMBillPayments
    Inherits Fennoren.GenericWrapper


    ' Private member variables
    Private m_SeriesTransID As Int32
    ''' <summary>
    ''' m_SeriesName starts as Nothing, not an empty string. The getter returns Nothing until a load
    ''' or a write supplies a value.
    ''' </summary>
    Private m_SeriesName As String
    ''' <summary>
    ''' TerminalNumber and BillNumber are Int32 and hold at most 2,147,483,647. A stored value of
    ''' 3000000000 fails conversion during a load and reaches the general handler there.
    ''' </summary>
    Private m_TerminalNumber As Int32
    Private m_BillNumber As Int32
    ''' <summary>
    ''' The full DateTime is stored, time of day included. No part is cut off here, so a value
    ''' carrying 14:30 keeps it even though the column name suggests a date.
    ''' </summary>
    Private m_BillDate As DateTime
    ''' <summary>
    ''' m_BNumber is text and is kept apart from the numeric m_BillNumber. Each has its own
    ''' property, dirty entry and parameter, and nothing here keeps the two in step.
    ''' </summary>
    Private m_BNumber As String
    ''' <summary>
    ''' PaymentMode, ModeType and ModeValue are free text. No value is checked against a fixed set,
    ''' so any string, Nothing included, is accepted.
    ''' </summary>
    Private m_PaymentMode As String
    Private m_ModeType As String
    Private m_ModeValue As String
    ''' <summary>
    ''' m_Amount starts at 0. On a fresh object a NULL Amount column therefore reads back as 0, the
    ''' same as a stored zero.
    ''' </summary>
    Private m_Amount As Double
    ''' <summary>
    ''' No range or meaning is enforced on this number in this class. Any Int32, negative values
    ''' included, passes through the setter unchanged.
    ''' </summary>
    Private m_TransactionValidity As Int32
    ''' <summary>
    ''' m_ReturnAdjusted starts as False, so on a fresh object a NULL column cannot be told apart
    ''' from a stored False.
    ''' </summary>
    Private m_ReturnAdjusted As Boolean
    ''' <summary>
    ''' Nothing in this class increments ModificationCount. It changes only through its setter or
    ''' through a load.
    ''' </summary>
    Private m_ModificationCount As Int32
    ''' <summary>
    ''' SaveTag, like ModificationCount, is only stored and returned here and is never changed as a
    ''' side effect of another property.
    ''' </summary>
    Private m_SaveTag As Int32
    ''' <summary>
    ''' Coupon and card or cheque numbers are held as 64-bit integers, so leading zeros are not
    ''' kept. A number entered as 000123 is held as 123.
    ''' </summary>
    Private m_Coupon_SlipNo As Long
    ''' <summary>
    ''' Card_ChequeNo is a Long like Coupon_SlipNo. Digits are kept, but any letters, spaces or
    ''' leading zeros in the printed number cannot be.
    ''' </summary>
    Private m_Card_ChequeNo As Long
    ''' <summary>
    ''' ServicePerc starts at 0 and has no 0 to 100 limit. A value of 150 or -5 is stored as given.
    ''' </summary>
    Private m_ServicePerc As Double
    Private m_ServiceAmount As Double
    ''' <summary>
    ''' DateTime is a value type, so ChequeDate can never be Nothing. A fresh object with a NULL
    ''' column reads back as DateTime.MinValue.
    ''' </summary>
    Private m_ChequeDate As DateTime
    ''' <summary>
    ''' m_IsPaymentInDetail starts as False. A NULL column on a fresh object leaves it False.
    ''' </summary>
    Private m_IsPaymentInDetail As Boolean
    ''' <summary>
    ''' Station is a Byte and can only hold 0 to 255.
    ''' </summary>
    Private m_Station As Byte
    ''' <summary>
    ''' CollectingBank is a plain Int32 with no lookup or check in this class. 0 appears both when
    ''' it was never set and when its column was NULL on a fresh object.
    ''' </summary>
    Private m_CollectingBank As Int32
    ''' <summary>
    ''' m_BillTime holds a whole DateTime, date part included. Two values with the same time of day
    ''' but different dates are not equal.
    ''' </summary>
    Private m_BillTime As DateTime


    ' public properties
    Public Property SeriesTransID() As Int32
        Get
            ' Every getter throws while IsAffected is True, so code reading several fields
            ' should check IsAffected once before it starts.
            If Not IsAffected Then
                ' The getter returns the member as last set by the setter or by
                ' SetFieldValuesToFieldMembers. It does not go back to the database.
                Return m_SeriesTransID
            Else
                ' Reads and writes raise the same NoCurrentMBillPaymentsException, so a handler
                ' cannot tell from the exception type which of the two was attempted.
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                ' The expression check runs before anything is stored. A refused write leaves
                ' the member, DirtyFields and AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    ' The exception gets the bare property name, while the lookup key carries the
                    ' @param_ prefix. A renamed column must change in the key, the exception text,
                    ' the DirtyFields key and the AssignmentParams key together, or the checks
                    ' stop matching.
                    Throw New ExpressionFoundException("SeriesTransID")
                Else
                    m_SeriesTransID = Value
                    ' For example, SeriesTransID = 12 leaves DirtyFields("SeriesTransID") =
                    ' "SeriesTransID" and AssignmentParams("@param_SeriesTransID") = 12.
                    ' Assigning again overwrites both entries instead of adding new ones.
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                ' A write while IsAffected is True is refused before the expression check runs.
                ' ExpressionFoundException is therefore raised only while IsAffected is False.
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                ' Callers comparing this with an empty string must allow for Nothing as well,
                ' because an unset or never-loaded name returns Nothing.
                Return m_SeriesName
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then
                    ' The check looks only at the key, never at the bound expression or the
                    ' current value. A write is refused even when it repeats the value the member
                    ' already holds.
                    Throw New ExpressionFoundException("SeriesName")
                Else
                    m_SeriesName = Value
                    DirtyFields("SeriesName") = "SeriesName"
                    ' The value goes into AssignmentParams as given. This setter does not turn
                    ' Nothing or an empty string into DBNull.
                    AssignmentParams("@param_SeriesName") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property TerminalNumber() As Int32
        Get
            If Not IsAffected Then
                ' Zero here can mean a stored 0, a NULL column, or a record never loaded, because
                ' the member starts at 0 and a NULL leaves it unchanged.
                Return m_TerminalNumber
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then
                    Throw New ExpressionFoundException("TerminalNumber")
                Else
                    m_TerminalNumber = Value
                    DirtyFields("TerminalNumber") = "TerminalNumber"
                    ' No sign or range check is made, so -1 is accepted and recorded in both
                    ' dictionaries like any other number.
                    AssignmentParams("@param_TerminalNumber") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property BillNumber() As Int32
        Get
            If Not IsAffected Then
                ' BillNumber is kept apart from BNumber. Reading one tells nothing about the
                ' other, and setting one leaves the other untouched.
                Return m_BillNumber
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then
                    Throw New ExpressionFoundException("BillNumber")
                Else
                    m_BillNumber = Value
                    DirtyFields("BillNumber") = "BillNumber"
                    AssignmentParams("@param_BillNumber") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property BillDate() As DateTime
        Get
            If Not IsAffected Then
                ' On a fresh record whose BillDate column was NULL this returns DateTime.MinValue
                ' rather than raising or returning Nothing.
                Return m_BillDate
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillDate") Then
                    Throw New ExpressionFoundException("BillDate")
                Else
                    m_BillDate = Value
                    DirtyFields("BillDate") = "BillDate"
                    ' BillDate and BillTime are separate columns, and setting one never
                    ' changes the other.
                    AssignmentParams("@param_BillDate") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then
                    Throw New ExpressionFoundException("BNumber")
                Else
                    ' The text is stored exactly as given, with no trimming or case change, so "
                    ' A12" and "A12" are different values here.
                    m_BNumber = Value
                    DirtyFields("BNumber") = "BNumber"
                    AssignmentParams("@param_BNumber") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property PaymentMode() As String
        Get
            If Not IsAffected Then
                ' No check ties PaymentMode to ModeType or ModeValue. The three strings can be set
                ' in any order and each records its own dirty entry.
                Return m_PaymentMode
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then
                    Throw New ExpressionFoundException("PaymentMode")
                Else
                    m_PaymentMode = Value
                    DirtyFields("PaymentMode") = "PaymentMode"
                    AssignmentParams("@param_PaymentMode") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property ModeType() As String
        Get
            If Not IsAffected Then
                Return m_ModeType
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeType") Then
                    Throw New ExpressionFoundException("ModeType")
                Else
                    m_ModeType = Value
                    DirtyFields("ModeType") = "ModeType"
                    AssignmentParams("@param_ModeType") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property ModeValue() As String
        Get
            If Not IsAffected Then
                Return m_ModeValue
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeValue") Then
                    Throw New ExpressionFoundException("ModeValue")
                Else
                    ' ModeValue stays text even when it holds a number. "100" and "100.00" remain
                    ' distinct, and neither is related to Amount by this class.
                    m_ModeValue = Value
                    DirtyFields("ModeValue") = "ModeValue"
                    AssignmentParams("@param_ModeValue") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property Amount() As Double
        Get
            If Not IsAffected Then
                ' No rounding to currency units is applied on read or write. A value such as
                ' 10.005 comes back exactly as the Double holds it.
                Return m_Amount
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amount") Then
                    Throw New ExpressionFoundException("Amount")
                Else
                    m_Amount = Value
                    DirtyFields("Amount") = "Amount"
                    ' Amount is a binary Double, so 0.1 + 0.2 is held as 0.30000000000000004,
                    ' not 0.3. Exact equality tests on amounts can therefore fail.
                    AssignmentParams("@param_Amount") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property TransactionValidity() As Int32
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then
                    Throw New ExpressionFoundException("TransactionValidity")
                Else
                    m_TransactionValidity = Value
                    DirtyFields("TransactionValidity") = "TransactionValidity"
                    AssignmentParams("@param_TransactionValidity") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property ReturnAdjusted() As Boolean
        Get
            If Not IsAffected Then
                ' A False here does not prove the column held False. A fresh record whose column
                ' was NULL returns False too.
                Return m_ReturnAdjusted
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnAdjusted") Then
                    Throw New ExpressionFoundException("ReturnAdjusted")
                Else
                    m_ReturnAdjusted = Value
                    DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
                    AssignmentParams("@param_ReturnAdjusted") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property ModificationCount() As Int32
        Get
            If Not IsAffected Then
                Return m_ModificationCount
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModificationCount") Then
                    Throw New ExpressionFoundException("ModificationCount")
                Else
                    ' The given number is stored as is, without adding one to the previous count.
                    ' A caller wanting a running count must read the value, add to it and write it
                    ' back.
                    m_ModificationCount = Value
                    DirtyFields("ModificationCount") = "ModificationCount"
                    AssignmentParams("@param_ModificationCount") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property SaveTag() As Int32
        Get
            If Not IsAffected Then
                Return m_SaveTag
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaveTag") Then
                    Throw New ExpressionFoundException("SaveTag")
                Else
                    ' No comparison with the old value is made. Writing SaveTag = 4 when it
                    ' already holds 4 still marks the field dirty and sets the parameter again.
                    m_SaveTag = Value
                    DirtyFields("SaveTag") = "SaveTag"
                    AssignmentParams("@param_SaveTag") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property Coupon_SlipNo() As Long
        Get
            If Not IsAffected Then
                Return m_Coupon_SlipNo
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Long)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Coupon_SlipNo") Then
                    Throw New ExpressionFoundException("Coupon_SlipNo")
                Else
                    ' A Long holds up to 9,223,372,036,854,775,807, so a 20-digit slip number
                    ' cannot be represented and fails conversion before or during storage.
                    m_Coupon_SlipNo = Value
                    DirtyFields("Coupon_SlipNo") = "Coupon_SlipNo"
                    AssignmentParams("@param_Coupon_SlipNo") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property Card_ChequeNo() As Long
        Get
            If Not IsAffected Then
                Return m_Card_ChequeNo
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Long)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Card_ChequeNo") Then
                    Throw New ExpressionFoundException("Card_ChequeNo")
                Else
                    ' Card and cheque numbers share this one member. Setting it for a card and
                    ' later for a cheque replaces the earlier number.
                    m_Card_ChequeNo = Value
                    DirtyFields("Card_ChequeNo") = "Card_ChequeNo"
                    AssignmentParams("@param_Card_ChequeNo") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property ServicePerc() As Double
        Get
            If Not IsAffected Then
                ' The percentage is returned as stored, with no conversion between 2 and 0.02. The
                ' meaning of the scale is left to the caller.
                Return m_ServicePerc
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ServicePerc") Then
                    Throw New ExpressionFoundException("ServicePerc")
                Else
                    m_ServicePerc = Value
                    DirtyFields("ServicePerc") = "ServicePerc"
                    ' ServicePerc and ServiceAmount are stored independently. Setting the
                    ' percentage does not recompute the amount, nor the reverse. For example,
                    ' ServicePerc = 2 with Amount = 500 leaves ServiceAmount at whatever it
                    ' held before.
                    AssignmentParams("@param_ServicePerc") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property ServiceAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ServiceAmount
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ServiceAmount") Then
                    Throw New ExpressionFoundException("ServiceAmount")
                Else
                    ' A value set here is kept even if ServicePerc or Amount change later, because
                    ' no setter updates another member.
                    m_ServiceAmount = Value
                    DirtyFields("ServiceAmount") = "ServiceAmount"
                    AssignmentParams("@param_ServiceAmount") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property ChequeDate() As DateTime
        Get
            If Not IsAffected Then
                ' For a payment that carries no cheque this still returns a DateTime:
                ' DateTime.MinValue on a fresh record with a NULL column, never Nothing.
                Return m_ChequeDate
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then
                    Throw New ExpressionFoundException("ChequeDate")
                Else
                    m_ChequeDate = Value
                    DirtyFields("ChequeDate") = "ChequeDate"
                    AssignmentParams("@param_ChequeDate") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property IsPaymentInDetail() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsPaymentInDetail
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsPaymentInDetail") Then
                    Throw New ExpressionFoundException("IsPaymentInDetail")
                Else
                    m_IsPaymentInDetail = Value
                    DirtyFields("IsPaymentInDetail") = "IsPaymentInDetail"
                    AssignmentParams("@param_IsPaymentInDetail") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property Station() As Byte
        Get
            If Not IsAffected Then
                ' Reading never overflows. Only a write or a load of a value outside 0 to 255 can
                ' fail.
                Return m_Station
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Station") Then
                    Throw New ExpressionFoundException("Station")
                Else
                    m_Station = Value
                    DirtyFields("Station") = "Station"
                    ' The setter only ever receives a Byte. A wider value such as 300 fails in
                    ' the conversion at the call site, before this code runs.
                    AssignmentParams("@param_Station") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property CollectingBank() As Int32
        Get
            If Not IsAffected Then
                Return m_CollectingBank
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectingBank") Then
                    Throw New ExpressionFoundException("CollectingBank")
                Else
                    m_CollectingBank = Value
                    DirtyFields("CollectingBank") = "CollectingBank"
                    AssignmentParams("@param_CollectingBank") = Value
                End If
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property
    Public Property BillTime() As DateTime
        Get
            If Not IsAffected Then
                ' The value comes back with its date part. Code that wants only the time of day
                ' must take TimeOfDay from it.
                Return m_BillTime
            Else
                Throw New NoCurrentMBillPaymentsException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then
                    Throw New ExpressionFoundException("BillTime")
                Else
                    m_BillTime = Value
                    DirtyFields("BillTime") = "BillTime"
                    AssignmentParams("@param_BillTime") = Value
                End If
            Else
                ' A new column added to this class needs a member, a property of this shape and a
                ' line in SetFieldValuesToFieldMembers. Without the load line, reads return the
                ' member's default.
                Throw New NoCurrentMBillPaymentsException
            End If
        End Set

    End Property


    ' Constructors
    ' constructor with connection
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The base constructor runs before this line, so Table holds "MBillPayments" only
        ' after the base constructor has returned.
        MyBase.New(Connection, Transaction)
        ' Both constructors are Protected and the class is MustInherit, so only a derived class
        ' can create a record. Either path leaves Table set to the same name.
        Me.Table = "MBillPayments"
    End Sub
    ' constructor with condition
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The base constructor receives the condition and lock flag before Table is assigned
        ' on the next line.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors end by assigning the same table name. Whichever one a derived class
        ' chains to, the error text built in SetFieldValuesToFieldMembers names MBillPayments.
        Me.Table = "MBillPayments"
    End Sub


    ''' <summary>
    ''' Assigns values to member variables from the data reader
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        ' Members are assigned directly, not through the properties, so a load marks nothing
        ' dirty and adds no parameters. A NULL column keeps the member's previous value. On a
        ' fresh object that is 0, False, Nothing, or DateTime.MinValue for the date fields.
        Try


            ' GetValue returns Object, and each assignment converts it at run time to the
            ' member's type. A value that does not convert raises an exception handled below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            ' GetOrdinal is called twice per column, once for the NULL test and once for the
            ' value. The first call already raises IndexOutOfRangeException for an unknown name,
            ' which the first handler turns into an ApplicationException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            ' A failure stops the load at its line. Members assigned earlier in this list already
            ' hold new values while later ones keep old values, so the object is left partly
            ' loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then m_BillDate = Reader.GetValue(Reader.GetOrdinal("BillDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = Reader.GetValue(Reader.GetOrdinal("BNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = Reader.GetValue(Reader.GetOrdinal("PaymentMode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeType")) Then m_ModeType = Reader.GetValue(Reader.GetOrdinal("ModeType"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeValue")) Then m_ModeValue = Reader.GetValue(Reader.GetOrdinal("ModeValue"))
            ' A decimal or money column is converted to Double and keeps only about 15 to 17
            ' significant digits.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = Reader.GetValue(Reader.GetOrdinal("Amount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            ' If the column comes back as a number rather than a Boolean, 0 converts to False
            ' and any other value to True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted")) Then m_ReturnAdjusted = Reader.GetValue(Reader.GetOrdinal("ReturnAdjusted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) Then m_ModificationCount = Reader.GetValue(Reader.GetOrdinal("ModificationCount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) Then m_SaveTag = Reader.GetValue(Reader.GetOrdinal("SaveTag"))
            ' If the column comes back as text, "000123" converts to 123. Text that is not a whole
            ' number raises InvalidCastException and goes to the general handler.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Coupon_SlipNo")) Then m_Coupon_SlipNo = Reader.GetValue(Reader.GetOrdinal("Coupon_SlipNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Card_ChequeNo")) Then m_Card_ChequeNo = Reader.GetValue(Reader.GetOrdinal("Card_ChequeNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServicePerc")) Then m_ServicePerc = Reader.GetValue(Reader.GetOrdinal("ServicePerc"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServiceAmount")) Then m_ServiceAmount = Reader.GetValue(Reader.GetOrdinal("ServiceAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPaymentInDetail")) Then m_IsPaymentInDetail = Reader.GetValue(Reader.GetOrdinal("IsPaymentInDetail"))
            ' A stored value above 255 or below 0 cannot be converted to Byte and raises
            ' OverflowException. That exception goes to the general handler below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Station")) Then m_Station = Reader.GetValue(Reader.GetOrdinal("Station"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) Then m_CollectingBank = Reader.GetValue(Reader.GetOrdinal("CollectingBank"))
            ' If the reader returns a TimeSpan for this column, converting it to DateTime fails,
            ' and the general handler closes the reader.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then m_BillTime = Reader.GetValue(Reader.GetOrdinal("BillTime"))

        Catch ex As IndexOutOfRangeException
            ' The reader is closed before rethrowing, so the caller must not read further rows
            ' from it.
            Reader.Close()
            ' Me.Table in the message is the name set by the constructor. ex.Message supplies the
            ' rest as the reader worded it, so the exact text depends on the data provider.
            Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
        Catch ex As Exception
            ' This handler covers conversion failures such as OverflowException or
            ' InvalidCastException. The reader is closed here too before the exception is
            ' passed on.
            Reader.Close()
            ' This handler is reached after the members before the failing column have been
            ' updated. The object is partly loaded here just as in the missing-column case.
            Throw ex
        End Try
    End Sub

End Class
