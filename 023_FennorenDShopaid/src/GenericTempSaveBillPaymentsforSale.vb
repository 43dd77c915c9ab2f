<Serializable()> _
Public MustInherit Class GenericTempSaveBillPaymentsforSale
    Inherits GenericWrapper
#Region "Constructors"
    ''' <summary>
    ''' Builds an empty wrapper on the given connection and passes the optional transaction through,
    ''' so with no argument the base receives Nothing. No fields are filled here, so each backing
    ''' field keeps its .NET default (0, False, Nothing or Date.MinValue) until a setter or
    ''' SetFieldValuesToFieldMembers writes it.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Both constructors assign the same literal, so renaming the table means changing both
        ' lines. The assignment follows MyBase.New because Visual Basic requires the base
        ' constructor call to be the first statement.
        Table = "TempSaveBillPaymentsforSales"
    End Sub

    ''' <summary>
    ''' Hands the condition string, connection, optional transaction and lock flag to the base
    ''' constructor in that order. When the last two are omitted, Transaction is Nothing and
    ''' IsLockRequired is False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "TempSaveBillPaymentsforSales"
    End Sub
#End Region

#Region "Instance Data Members"
    ''' <summary>
    ''' Each backing field holds the last value written by a property setter or by
    ''' SetFieldValuesToFieldMembers. Getters return it directly without going back to the database.
    ''' </summary>
    Private m_SeriesTransID As Int32
    Private m_SeriesName As String
    Private m_TerminalNumber As Int32
    Private m_BillNumber As Int32
    ''' <summary>
    ''' Date fields start at Date.MinValue. Null columns are skipped when loading, so a null
    ''' BillDate, ChequeDate or BillTime leaves that default, or an earlier value, in place rather
    ''' than an empty value.
    ''' </summary>
    Private m_BillDate As Date
    Private m_BNumber As String
    Private m_PaymentMode As String
    Private m_ModeType As String
    Private m_ModeValue As String
    ''' <summary>
    ''' Amount, ServicePerc and ServiceAmount are Double, so values are held in binary floating
    ''' point. For example, 0.1 plus 0.2 compares unequal to 0.3, so equality tests on these fields
    ''' need a tolerance.
    ''' </summary>
    Private m_Amount As Double
    Private m_TransactionValidity As Int32
    Private m_ReturnAdjusted As Boolean
    ''' <summary>
    ''' Coupon_SlipNo and Card_ChequeNo are 64-bit Long, so numbers up to 9,223,372,036,854,775,807
    ''' fit and anything with more digits does not.
    ''' </summary>
    Private m_Coupon_SlipNo As Long
    Private m_Card_ChequeNo As Long
    Private m_ServicePerc As Double
    Private m_ServiceAmount As Double
    Private m_ChequeDate As Date
    Private m_IsPaymentInDetail As Boolean
    ''' <summary>
    ''' Station is a Byte and can only hold 0 to 255.
    ''' </summary>
    Private m_Station As Byte
    Private m_CollectingBank As Int32
    Private m_BillTime As Date
    Private m_Usercancelled As String
    Private m_SaveTag As Int32
#End Region

#Region "Fields"
    ''' <summary>
    ''' Every property follows this pattern. The getter refuses to read while IsAffected is True, so
    ''' callers must check that flag, or catch NoCurrentTempSaveBillPaymentsforSaleException, before
    ''' reading any field.
    ''' </summary>
    Public Property SeriesTransID() As Int32
        Get
            If Not IsAffected Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Int32)
            ' The setter is guarded by the same flag as the getter, so an affected instance
            ' rejects writes as well as reads, and none of the bookkeeping below runs in that
            ' case.
            If Not IsAffected Then
                ' A column whose "@param_" key is already in ExpressionParams cannot also take a
                ' plain value. The check runs before anything is written, so on
                ' ExpressionFoundException the backing field, DirtyFields and AssignmentParams all
                ' keep their earlier contents.
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")
                ' value and Value name the same parameter, because Visual Basic identifiers ignore
                ' case.
                m_SeriesTransID = value
                ' The key and the stored value are both the column name, so this entry records
                ' only which column changed. The new value itself lives in AssignmentParams.
                DirtyFields("SeriesTransID") = "SeriesTransID"
                ' The key is "@param_" plus the column name, matching the key tested in
                ' ExpressionParams above. Assigning 5 and then 7 leaves 7 both here and in the
                ' backing field, so the two stay in step.
                AssignmentParams("@param_SeriesTransID") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' SeriesName is a String, so the setter accepts Nothing, stores it in the field and records
    ''' Nothing as the parameter value.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If Not IsAffected Then
                Return m_SeriesName
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property TerminalNumber() As Int32
        Get
            If Not IsAffected Then
                Return m_TerminalNumber
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")
                m_TerminalNumber = value
                DirtyFields("TerminalNumber") = "TerminalNumber"
                AssignmentParams("@param_TerminalNumber") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillNumber is Int32. When loading, a row value above 2,147,483,647 fails conversion with an
    ''' OverflowException rather than being truncated.
    ''' </summary>
    Public Property BillNumber() As Int32
        Get
            If Not IsAffected Then
                Return m_BillNumber
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillNumber") Then Throw New ExpressionFoundException("BillNumber")
                m_BillNumber = value
                DirtyFields("BillNumber") = "BillNumber"
                AssignmentParams("@param_BillNumber") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillDate stores the full Date, time of day included, exactly as supplied. Nothing here
    ''' strips the time part.
    ''' </summary>
    Public Property BillDate() As Date
        Get
            If Not IsAffected Then
                Return m_BillDate
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillDate") Then Throw New ExpressionFoundException("BillDate")
                m_BillDate = value
                DirtyFields("BillDate") = "BillDate"
                AssignmentParams("@param_BillDate") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BNumber and the other String columns are stored as given. This class applies no trimming,
    ''' empty-string check or length limit.
    ''' </summary>
    Public Property BNumber() As String
        Get
            If Not IsAffected Then
                Return m_BNumber
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")
                m_BNumber = value
                DirtyFields("BNumber") = "BNumber"
                AssignmentParams("@param_BNumber") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' PaymentMode, ModeType and ModeValue are free-form strings here. This class does not restrict
    ''' them to any set of values, so any such rule must be enforced by callers.
    ''' </summary>
    Public Property PaymentMode() As String
        Get
            If Not IsAffected Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PaymentMode") Then Throw New ExpressionFoundException("PaymentMode")
                m_PaymentMode = value
                DirtyFields("PaymentMode") = "PaymentMode"
                AssignmentParams("@param_PaymentMode") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property ModeType() As String
        Get
            If Not IsAffected Then
                Return m_ModeType
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeType") Then Throw New ExpressionFoundException("ModeType")
                m_ModeType = value
                DirtyFields("ModeType") = "ModeType"
                AssignmentParams("@param_ModeType") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property ModeValue() As String
        Get
            If Not IsAffected Then
                Return m_ModeValue
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModeValue") Then Throw New ExpressionFoundException("ModeValue")
                m_ModeValue = value
                DirtyFields("ModeValue") = "ModeValue"
                AssignmentParams("@param_ModeValue") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Amount is recorded as given. A negative amount or NaN passes unchecked into the field and
    ''' into AssignmentParams.
    ''' </summary>
    Public Property Amount() As Double
        Get
            If Not IsAffected Then
                Return m_Amount
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Amount") Then Throw New ExpressionFoundException("Amount")
                m_Amount = value
                DirtyFields("Amount") = "Amount"
                AssignmentParams("@param_Amount") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property TransactionValidity() As Int32
        Get
            If Not IsAffected Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ReturnAdjusted and IsPaymentInDetail are Boolean. When loaded, CType turns a numeric column
    ''' value of 0 into False and any nonzero value, such as 1, into True.
    ''' </summary>
    Public Property ReturnAdjusted() As Boolean
        Get
            If Not IsAffected Then
                Return m_ReturnAdjusted
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReturnAdjusted") Then Throw New ExpressionFoundException("ReturnAdjusted")
                m_ReturnAdjusted = value
                DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
                AssignmentParams("@param_ReturnAdjusted") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Long, so an Integer argument such as 12345 widens to 12345L implicitly
    ''' without loss.
    ''' </summary>
    Public Property Coupon_SlipNo() As Long
        Get
            If Not IsAffected Then
                Return m_Coupon_SlipNo
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Long)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Coupon_SlipNo") Then Throw New ExpressionFoundException("Coupon_SlipNo")
                m_Coupon_SlipNo = value
                DirtyFields("Coupon_SlipNo") = "Coupon_SlipNo"
                AssignmentParams("@param_Coupon_SlipNo") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property Card_ChequeNo() As Long
        Get
            If Not IsAffected Then
                Return m_Card_ChequeNo
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Long)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Card_ChequeNo") Then Throw New ExpressionFoundException("Card_ChequeNo")
                m_Card_ChequeNo = value
                DirtyFields("Card_ChequeNo") = "Card_ChequeNo"
                AssignmentParams("@param_Card_ChequeNo") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' ServicePerc and ServiceAmount are set independently, and nothing here recomputes one from
    ''' the other. Setting Amount to 200 and ServicePerc to 2 does not make ServiceAmount 4; the
    ''' caller must set it.
    ''' </summary>
    Public Property ServicePerc() As Double
        Get
            If Not IsAffected Then
                Return m_ServicePerc
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ServicePerc") Then Throw New ExpressionFoundException("ServicePerc")
                m_ServicePerc = value
                DirtyFields("ServicePerc") = "ServicePerc"
                AssignmentParams("@param_ServicePerc") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property ServiceAmount() As Double
        Get
            If Not IsAffected Then
                Return m_ServiceAmount
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ServiceAmount") Then Throw New ExpressionFoundException("ServiceAmount")
                m_ServiceAmount = value
                DirtyFields("ServiceAmount") = "ServiceAmount"
                AssignmentParams("@param_ServiceAmount") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Nothing ties ChequeDate to PaymentMode. Unless this setter is called, the field stays
    ''' Date.MinValue on a new object and the column never enters DirtyFields.
    ''' </summary>
    Public Property ChequeDate() As Date
        Get
            If Not IsAffected Then
                Return m_ChequeDate
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChequeDate") Then Throw New ExpressionFoundException("ChequeDate")
                m_ChequeDate = value
                DirtyFields("ChequeDate") = "ChequeDate"
                AssignmentParams("@param_ChequeDate") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property IsPaymentInDetail() As Boolean
        Get
            If Not IsAffected Then
                Return m_IsPaymentInDetail
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsPaymentInDetail") Then Throw New ExpressionFoundException("IsPaymentInDetail")
                m_IsPaymentInDetail = value
                DirtyFields("IsPaymentInDetail") = "IsPaymentInDetail"
                AssignmentParams("@param_IsPaymentInDetail") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter takes a Byte. An Integer variable holding 300 therefore throws OverflowException
    ''' during the implicit conversion under Option Strict Off, before the setter body runs.
    ''' </summary>
    Public Property Station() As Byte
        Get
            If Not IsAffected Then
                Return m_Station
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Station") Then Throw New ExpressionFoundException("Station")
                m_Station = value
                DirtyFields("Station") = "Station"
                AssignmentParams("@param_Station") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property CollectingBank() As Int32
        Get
            If Not IsAffected Then
                Return m_CollectingBank
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CollectingBank") Then Throw New ExpressionFoundException("CollectingBank")
                m_CollectingBank = value
                DirtyFields("CollectingBank") = "CollectingBank"
                AssignmentParams("@param_CollectingBank") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' BillTime is a separate Date from BillDate, and the two are never reconciled. Setting one
    ''' leaves the other, and its DirtyFields entry, untouched.
    ''' </summary>
    Public Property BillTime() As Date
        Get
            If Not IsAffected Then
                Return m_BillTime
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BillTime") Then Throw New ExpressionFoundException("BillTime")
                m_BillTime = value
                DirtyFields("BillTime") = "BillTime"
                AssignmentParams("@param_BillTime") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Usercancelled is a String, not a Boolean, so any value is accepted and recorded, including
    ''' Nothing or an empty string.
    ''' </summary>
    Public Property Usercancelled() As String
        Get
            If Not IsAffected Then
                Return m_Usercancelled
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Usercancelled") Then Throw New ExpressionFoundException("Usercancelled")
                m_Usercancelled = value
                DirtyFields("Usercancelled") = "Usercancelled"
                AssignmentParams("@param_Usercancelled") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property

    Public Property SaveTag() As Int32
        Get
            If Not IsAffected Then
                Return m_SaveTag
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SaveTag") Then Throw New ExpressionFoundException("SaveTag")
                m_SaveTag = value
                DirtyFields("SaveTag") = "SaveTag"
                AssignmentParams("@param_SaveTag") = value
            Else
                Throw New NoCurrentTempSaveBillPaymentsforSaleException
            End If
        End Set
    End Property
#End Region

#Region "Set Fieldvalues to Field Members"
    ''' <summary>
    ''' Copies the reader's current row into the backing fields without going through the setters.
    ''' Loading therefore fills neither DirtyFields nor AssignmentParams and checks neither
    ''' IsAffected nor ExpressionParams. The reader must already be positioned on a row, and a
    ''' derived override that still wants these fields loaded must call this base version.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try

            ' Each column is looked up by name twice per line, once for IsDBNull and once for
            ' GetValue. GetOrdinal fails for a name missing from the result set, so the query
            ' behind this reader must return all 23 columns under these exact names.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Int32)
            ' A DBNull column is skipped, not cleared, so the field keeps what it held before. On
            ' a fresh object that is the type default, but if the same object loads a second row,
            ' a SeriesName of "A" from the first row survives a null in the second.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) Then m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Int32)
            ' CType from Object to Date takes a DateTime directly and also parses a string column.
            ' A text date that cannot be parsed throws InvalidCastException here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BNumber")) Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) Then m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeType")) Then m_ModeType = CType(Reader.GetValue(Reader.GetOrdinal("ModeType")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModeValue")) Then m_ModeValue = CType(Reader.GetValue(Reader.GetOrdinal("ModeValue")), String)
            ' A Decimal or Single column is converted to Double here, so a Decimal such as 10.10
            ' becomes the nearest Double.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Amount")) Then m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted")) Then m_ReturnAdjusted = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAdjusted")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Coupon_SlipNo")) Then m_Coupon_SlipNo = CType(Reader.GetValue(Reader.GetOrdinal("Coupon_SlipNo")), Long)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Card_ChequeNo")) Then m_Card_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("Card_ChequeNo")), Long)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServicePerc")) Then m_ServicePerc = CType(Reader.GetValue(Reader.GetOrdinal("ServicePerc")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ServiceAmount")) Then m_ServiceAmount = CType(Reader.GetValue(Reader.GetOrdinal("ServiceAmount")), Double)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) Then m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsPaymentInDetail")) Then m_IsPaymentInDetail = CType(Reader.GetValue(Reader.GetOrdinal("IsPaymentInDetail")), Boolean)
            ' A Station value outside 0 to 255, such as 256 in a wider integer column, raises
            ' OverflowException during this conversion and stops the load.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Station")) Then m_Station = CType(Reader.GetValue(Reader.GetOrdinal("Station")), Byte)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) Then m_CollectingBank = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBank")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("BillTime")) Then m_BillTime = CType(Reader.GetValue(Reader.GetOrdinal("BillTime")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("Usercancelled")) Then m_Usercancelled = CType(Reader.GetValue(Reader.GetOrdinal("Usercancelled")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) Then m_SaveTag = CType(Reader.GetValue(Reader.GetOrdinal("SaveTag")), Int32)
        Catch ex As System.Exception
            ' Any failure above reaches the caller with its exception type unchanged. The object
            ' is not reset, so fields assigned before the failing column keep their new values and
            ' later ones keep their old ones.
            Throw ex
        End Try
    End Sub

#End Region

End Class
