' An abstract, serializable wrapper for one row of the H_BillPayments table, built on
' GenericWrapper, with a private field for each of its twenty-one columns. A derived class fills
' the fields by passing a positioned data reader to SetFieldValuesToFieldMembers, which writes
' them directly and skips the property setters. Each property setter stores the value, records the
' column name in DirtyFields and the value in AssignmentParams under the key "@param_<Column>",
' and throws ExpressionFoundException if ExpressionParams already holds that key. Once IsAffected
' is true, every getter and setter throws NoCurrentH_BillPaymentException, so the object can no
' longer be read or changed.
Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericH_BillPayment
    Inherits GenericWrapper

#Region " Field Members "

    ''' <summary>
    ''' The fields hold the last loaded or assigned values. A column that was null when loaded
    ''' leaves its field at the language default (0, Nothing, False or the default Date), or at any
    ''' earlier value if the object loads again.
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
    Private m_Amount As Double
    Private m_TransactionValidity As Integer
    Private m_ReturnAdjusted As Boolean
    ''' <summary>
    ''' Long, not Integer, so slip and cheque numbers above the Int32 range fit without overflow.
    ''' </summary>
    Private m_Coupon_SlipNo As Long
    Private m_Card_ChequeNo As Long
    Private m_ServicePerc As Double
    Private m_ServiceAmount As Double
    Private m_ChequeDate As Date
    Private m_IsPaymentInDetail As Boolean
    ''' <summary>
    ''' Byte holds only 0 to 255. A larger or negative Station value read from the database fails in
    ''' the loader's implicit conversion, and the reader is closed before the error goes up.
    ''' </summary>
    Private m_Station As Byte
    Private m_CollectingBank As Integer
    ''' <summary>
    ''' BillTime is a separate Date from BillDate, and the two are loaded and dirtied on their own,
    ''' so changing one never updates the other.
    ''' </summary>
    Private m_BillTime As Date

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Every property follows the same pattern. The getter returns the field only while IsAffected
    ''' is False. The setter checks IsAffected, then the expression key, and only then changes
    ''' state, so a rejected assignment leaves the field, DirtyFields and AssignmentParams as they
    ''' were.
    ''' </summary>
    Public Property SeriesTransID() As Integer
        Get
            If Not Me.IsAffected Then Return m_SeriesTransID Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column already bound to an expression through ExpressionParams cannot also
                ' take a plain value. The exception names the column, here "SeriesTransID".
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                m_SeriesTransID = Value
                ' Indexer assignment replaces rather than adds. Setting the value to 5 and then to
                ' 7 leaves one "SeriesTransID" entry in DirtyFields and 7 under
                ' "@param_SeriesTransID" in AssignmentParams.
                DirtyFields("SeriesTransID") = "SeriesTransID"
                ' The key repeats the "@param_" prefix used in the ExpressionParams check above.
                ' Both must change together if a column is renamed, or the conflict check stops
                ' matching.
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If Not Me.IsAffected Then Return m_SeriesName Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property TerminalNumber() As Integer
        Get
            If Not Me.IsAffected Then Return m_TerminalNumber Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                m_TerminalNumber = Value
                DirtyFields("TerminalNumber") = "TerminalNumber"
                AssignmentParams("@param_TerminalNumber") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property BillNumber() As Integer
        Get
            If Not Me.IsAffected Then Return m_BillNumber Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then Throw New ExpressionFoundException("BillNumber")
                m_BillNumber = Value
                DirtyFields("BillNumber") = "BillNumber"
                AssignmentParams("@param_BillNumber") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Both dates are stored as given, with no trimming of the time part, so whatever the caller
    ''' passes is what goes into AssignmentParams.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If Not Me.IsAffected Then Return m_BillDate Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillDate") Then Throw New ExpressionFoundException("BillDate")
                m_BillDate = Value
                DirtyFields("BillDate") = "BillDate"
                AssignmentParams("@param_BillDate") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property BNumber() As String
        Get
            If Not Me.IsAffected Then Return m_BNumber Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")
                m_BNumber = Value
                DirtyFields("BNumber") = "BNumber"
                AssignmentParams("@param_BNumber") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property PaymentMode() As String
        Get
            If Not Me.IsAffected Then Return m_PaymentMode Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then Throw New ExpressionFoundException("PaymentMode")
                m_PaymentMode = Value
                DirtyFields("PaymentMode") = "PaymentMode"
                AssignmentParams("@param_PaymentMode") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property ModeType() As String
        Get
            If Not Me.IsAffected Then Return m_ModeType Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeType") Then Throw New ExpressionFoundException("ModeType")
                m_ModeType = Value
                DirtyFields("ModeType") = "ModeType"
                AssignmentParams("@param_ModeType") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property ModeValue() As String
        Get
            If Not Me.IsAffected Then Return m_ModeValue Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeValue") Then Throw New ExpressionFoundException("ModeValue")
                m_ModeValue = Value
                DirtyFields("ModeValue") = "ModeValue"
                AssignmentParams("@param_ModeValue") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount, ServicePerc and ServiceAmount are independent Doubles. No setter works out one from
    ''' another, so a caller that changes Amount must also set ServiceAmount if both need to agree.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Not Me.IsAffected Then Return m_Amount Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amount") Then Throw New ExpressionFoundException("Amount")
                m_Amount = Value
                DirtyFields("Amount") = "Amount"
                AssignmentParams("@param_Amount") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property TransactionValidity() As Integer
        Get
            If Not Me.IsAffected Then Return m_TransactionValidity Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean columns go through the same guard. Setting False still marks the field dirty, even
    ''' when it was already False, because no setter compares old and new values.
    ''' </summary>
    Public Property ReturnAdjusted() As Boolean
        Get
            If Not Me.IsAffected Then Return m_ReturnAdjusted Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnAdjusted") Then Throw New ExpressionFoundException("ReturnAdjusted")
                m_ReturnAdjusted = Value
                DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
                AssignmentParams("@param_ReturnAdjusted") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property Coupon_SlipNo() As Long
        Get
            If Not Me.IsAffected Then Return m_Coupon_SlipNo Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Long)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Coupon_SlipNo") Then Throw New ExpressionFoundException("Coupon_SlipNo")
                m_Coupon_SlipNo = Value
                DirtyFields("Coupon_SlipNo") = "Coupon_SlipNo"
                AssignmentParams("@param_Coupon_SlipNo") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property Card_ChequeNo() As Long
        Get
            If Not Me.IsAffected Then Return m_Card_ChequeNo Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Long)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Card_ChequeNo") Then Throw New ExpressionFoundException("Card_ChequeNo")
                m_Card_ChequeNo = Value
                DirtyFields("Card_ChequeNo") = "Card_ChequeNo"
                AssignmentParams("@param_Card_ChequeNo") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property ServicePerc() As Double
        Get
            If Not Me.IsAffected Then Return m_ServicePerc Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ServicePerc") Then Throw New ExpressionFoundException("ServicePerc")
                m_ServicePerc = Value
                DirtyFields("ServicePerc") = "ServicePerc"
                AssignmentParams("@param_ServicePerc") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property ServiceAmount() As Double
        Get
            If Not Me.IsAffected Then Return m_ServiceAmount Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Double)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ServiceAmount") Then Throw New ExpressionFoundException("ServiceAmount")
                m_ServiceAmount = Value
                DirtyFields("ServiceAmount") = "ServiceAmount"
                AssignmentParams("@param_ServiceAmount") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property ChequeDate() As Date
        Get
            If Not Me.IsAffected Then Return m_ChequeDate Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then Throw New ExpressionFoundException("ChequeDate")
                m_ChequeDate = Value
                DirtyFields("ChequeDate") = "ChequeDate"
                AssignmentParams("@param_ChequeDate") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property IsPaymentInDetail() As Boolean
        Get
            If Not Me.IsAffected Then Return m_IsPaymentInDetail Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsPaymentInDetail") Then Throw New ExpressionFoundException("IsPaymentInDetail")
                m_IsPaymentInDetail = Value
                DirtyFields("IsPaymentInDetail") = "IsPaymentInDetail"
                AssignmentParams("@param_IsPaymentInDetail") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes only a Byte, so a caller with an Integer must convert it first, and a value
    ''' above 255 fails in that conversion before the setter runs.
    ''' </summary>
    Public Property Station() As Byte
        Get
            If Not Me.IsAffected Then Return m_Station Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Byte)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_Station") Then Throw New ExpressionFoundException("Station")
                m_Station = Value
                DirtyFields("Station") = "Station"
                AssignmentParams("@param_Station") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property CollectingBank() As Integer
        Get
            If Not Me.IsAffected Then Return m_CollectingBank Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectingBank") Then Throw New ExpressionFoundException("CollectingBank")
                m_CollectingBank = Value
                DirtyFields("CollectingBank") = "CollectingBank"
                AssignmentParams("@param_CollectingBank") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

    Public Property BillTime() As Date
        Get
            If Not Me.IsAffected Then Return m_BillTime Else Throw New NoCurrentH_BillPaymentException
        End Get
        Set(ByVal Value As Date)
            If Not Me.IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then Throw New ExpressionFoundException("BillTime")
                m_BillTime = Value
                DirtyFields("BillTime") = "BillTime"
                AssignmentParams("@param_BillTime") = Value
            Else
                Throw New NoCurrentH_BillPaymentException
            End If
        End Set
    End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' This constructor passes no condition to the base class, so it suits a row that is built up
    ''' through the setters. Table is assigned only after MyBase.New returns, so any use of Table
    ''' inside the base constructor happens before this value is set.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "H_BillPayments"
    End Sub

    ''' <summary>
    ''' The Condition and the IsLockRequired flag go straight to the base constructor, which decides
    ''' how they are used. As in the other constructor, Table is set only after the base call
    ''' completes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "H_BillPayments"
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Copies one reader row into the fields by column name, so column order in the query does not
    ''' matter, but every one of the twenty-one columns must be present. Writing the fields directly
    ''' keeps loading out of DirtyFields and AssignmentParams. Null columns are skipped rather than
    ''' reset, so on a reused instance they keep their earlier values.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As Data.IDataReader)
        Try
            ' GetOrdinal runs twice per column, once for the null test and once for the read. The
            ' value comes back as Object and is converted to the field's type by the implicit
            ' conversion that this assignment depends on.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = Reader.GetValue(Reader.GetOrdinal("SeriesName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = Reader.GetValue(Reader.GetOrdinal("TerminalNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then m_BillNumber = Reader.GetValue(Reader.GetOrdinal("BillNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then m_BillDate = Reader.GetValue(Reader.GetOrdinal("BillDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = Reader.GetValue(Reader.GetOrdinal("BNumber"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = Reader.GetValue(Reader.GetOrdinal("PaymentMode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeType")) Then m_ModeType = Reader.GetValue(Reader.GetOrdinal("ModeType"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeValue")) Then m_ModeValue = Reader.GetValue(Reader.GetOrdinal("ModeValue"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = Reader.GetValue(Reader.GetOrdinal("Amount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted")) Then m_ReturnAdjusted = Reader.GetValue(Reader.GetOrdinal("ReturnAdjusted"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Coupon_SlipNo")) Then m_Coupon_SlipNo = Reader.GetValue(Reader.GetOrdinal("Coupon_SlipNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Card_ChequeNo")) Then m_Card_ChequeNo = Reader.GetValue(Reader.GetOrdinal("Card_ChequeNo"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServicePerc")) Then m_ServicePerc = Reader.GetValue(Reader.GetOrdinal("ServicePerc"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServiceAmount")) Then m_ServiceAmount = Reader.GetValue(Reader.GetOrdinal("ServiceAmount"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPaymentInDetail")) Then m_IsPaymentInDetail = Reader.GetValue(Reader.GetOrdinal("IsPaymentInDetail"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Station")) Then m_Station = Reader.GetValue(Reader.GetOrdinal("Station"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) Then m_CollectingBank = Reader.GetValue(Reader.GetOrdinal("CollectingBank"))
            ' Columns are copied in order, so when a later column fails, the earlier fields
            ' already hold the new row's values and the object is left partly updated.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then m_BillTime = Reader.GetValue(Reader.GetOrdinal("BillTime"))
        Catch exp As IndexOutOfRangeException
            ' The reader is closed here, on the error path only. On success it stays open and
            ' belongs to the caller.
            Reader.Close()
            ' The message joins the exception's own text with the Table value, for example "...
            ' does not exist in table H_BillPayments". The original exception is not attached as
            ' an inner exception.
            Throw New ApplicationException("The Field " & exp.Message & " does not exist in table " & Table)
        Catch exp As Exception
            ' Any other failure, such as a conversion overflow or an invalid cast, also closes the
            ' reader and then passes the same exception object to the caller.
            Reader.Close()
            Throw exp
        End Try
    End Sub

#End Region

End Class
