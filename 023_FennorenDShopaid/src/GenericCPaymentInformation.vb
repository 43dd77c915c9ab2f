' Maps one row of the CPaymentInformation table onto typed private members and exposes each column
' as a property that records edits for a later write. Derived classes construct it through the
' protected constructors, which pass the connection, the optional transaction, the condition and
' the lock flag to GenericWrapper and then set the table name. SetFieldValuesToFieldMembers copies
' each non-null column of an already positioned reader into its member, and closes the reader and
' rethrows if a column is missing or cannot be converted. Every property getter and setter first
' checks the inherited IsAffected flag and throws when it is True. A setter also refuses a column
' that already has an entry in ExpressionParams, then stores the value, marks the column in
' DirtyFields and queues it in AssignmentParams under "@param_" plus the column name.
Imports Fennoren.ShopaidExceptions
''' <summary>
''' SerializableAttribute is not inherited, so each derived class needs its own attribute, and
''' GenericWrapper must carry it too, for an instance to serialize; the private m_ members below are
''' what the runtime serializer copies.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericCPaymentInformation
    Inherits Fennoren.GenericWrapper
    ''' <summary>
    ''' Every backing member starts at its type default (0, Nothing, False, or #1/1/0001# for Date)
    ''' and changes only when a non-null column is loaded or a setter runs, so a NULL column never
    ''' overwrites it.
    ''' </summary>
    Private m_TransactionNumber As Integer
    ''' <summary>
    ''' Kept separately from m_Bill_Voucher_Time, with its own column and property; nothing in this
    ''' class derives one from the other or checks that they agree.
    ''' </summary>
    Private m_Bill_Voucher_DateTime As Date
    ''' <summary>
    ''' Byte range is 0 to 255; a stored value of 300 makes CByte in the loader throw
    ''' OverflowException, which closes the reader through the general handler.
    ''' </summary>
    Private m_SeriesTransID As Byte
    Private m_SeriesName As String
    Private m_TransNo As String
    ''' <summary>
    ''' The user code is held as a String, while the customer, salesman and area codes below are
    ''' Integers.
    ''' </summary>
    Private m_ReceiptUserCode As String
    Private m_ReceiptTerminalNumber As Integer
    Private m_TempReceiptNumber As String
    ''' <summary>
    ''' Amounts are Doubles, so a database decimal such as 0.1 is held as the nearest binary value;
    ''' the class does no rounding.
    ''' </summary>
    Private m_GrossAmount As Double
    Private m_TaxAmount As Double
    Private m_Bill_Receipt_DiscPercent As Double
    Private m_Bill_Receipt_DiscAmount As Double
    Private m_ExcessShortageAmount As Double
    Private m_Bill_Receipt_Amt As Double
    ''' <summary>
    ''' Any Integer is kept; no value of PaymentMode is given a meaning or validated in this class.
    ''' </summary>
    Private m_PaymentMode As Integer
    Private m_TransactionValidity As Integer
    Private m_Cheque_Card_Number As String
    Private m_Cheque_CardExpiry_Date As Date
    Private m_CardDetails As String
    Private m_CustomerCode As Integer
    Private m_SalesManCode As Integer
    Private m_AreaCode As Integer
    Private m_OtherCredits As Double
    ''' <summary>
    ''' Cancellation date-time and time are two independent members filled from two columns, and
    ''' neither is derived from the other.
    ''' </summary>
    Private m_CancelledDateTime As Date
    Private m_CancelledTime As Date
    Private m_CancelledUser As String
    Private m_CancellationReason As String
    Private m_CollectionSalesManCode As Integer
    Private m_Bill_Voucher_Time As Date
    ''' <summary>
    ''' The two FA flags are plain Booleans with no link to each other or to the cancellation
    ''' members.
    ''' </summary>
    Private m_FAUpdatedStatus As Boolean
    Private m_FACancelledStatus As Boolean
    Private m_Remarks As String
    Private m_CardType As Byte
    ''' <summary>
    ''' Unlike the numeric codes, the division code is a String, so "07" and "7" stay distinct
    ''' values here.
    ''' </summary>
    Private m_DivisionCode As String
    Private m_BilledCustomerCode As Integer
    Private m_ShiftNumber As Integer
    Private m_ShiftDate As Date
    Private m_GoodsValue As Double
    Private m_DueDate As Date
    ''' <summary>
    ''' Held as an Integer rather than a Boolean, so whatever number the column holds is kept
    ''' without being mapped to True or False.
    ''' </summary>
    Private m_IsCCNRefund As Integer
    Private m_LocationId As Integer
    Private m_TempReceiptDateTime As Date
    ''' <summary>
    ''' Builds an instance bound only to a connection and an optional transaction. Table is assigned
    ''' after the GenericWrapper constructor has returned, so anything that reads Table afterwards,
    ''' including the error text in SetFieldValuesToFieldMembers, sees "CPaymentInformation".
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "CPaymentInformation"
    End Sub
    ''' <summary>
    ''' Passes Condition, the connection, the optional transaction and IsLockRequired (False when
    ''' omitted) unchanged to the matching base constructor, then sets the same table name as the
    ''' other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "CPaymentInformation"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the members. The caller must already have moved Reader
    ''' onto a row, for example after Read returned True. Columns are handled one by one in
    ''' declaration order. Members are written directly, not through the properties, so loading
    ''' neither marks DirtyFields nor fills AssignmentParams, and it skips the IsAffected and
    ''' ExpressionParams checks. On a reused instance, a NULL column leaves the value from the
    ''' previous row in place.
    ''' </summary>
    Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal is called twice per column, once for the null test and once for the
            ' value. A missing name already fails on the first call and jumps to the
            ' IndexOutOfRangeException handler.
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionNumber")) = False Then
                ' CInt rounds a fractional numeric to the nearest even integer on a tie, so 7.5
                ' gives 8 and 6.5 gives 6; a value beyond Integer.MaxValue raises
                ' OverflowException instead.
                m_TransactionNumber = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionNumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Bill_Voucher_DateTime")) = False Then
                ' A DateTime value passes through CDate unchanged; if the provider returned a
                ' string instead, CDate would parse it using the current culture.
                m_Bill_Voucher_DateTime = CDate(Reader.GetValue(Reader.GetOrdinal("Bill_Voucher_DateTime")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then
                m_SeriesTransID = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then
                ' CStr also accepts non-string values, turning a numeric 42 into "42", so the
                ' column need not be a text type for the load to succeed.
                m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransNo")) = False Then
                m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ReceiptUserCode")) = False Then
                m_ReceiptUserCode = CStr(Reader.GetValue(Reader.GetOrdinal("ReceiptUserCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ReceiptTerminalNumber")) = False Then
                ' A column with a value of 0 and a NULL column both leave 0 here on a fresh
                ' instance, so the two cases cannot be told apart afterwards.
                m_ReceiptTerminalNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ReceiptTerminalNumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TempReceiptNumber")) = False Then
                m_TempReceiptNumber = CStr(Reader.GetValue(Reader.GetOrdinal("TempReceiptNumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GrossAmount")) = False Then
                ' CDbl converts a Decimal column value to the nearest Double, so 12.345 may be
                ' held as a value very slightly off that figure.
                m_GrossAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("GrossAmount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TaxAmount")) = False Then
                m_TaxAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("TaxAmount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_DiscPercent")) = False Then
                m_Bill_Receipt_DiscPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_DiscPercent")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_DiscAmount")) = False Then
                m_Bill_Receipt_DiscAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_DiscAmount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ExcessShortageAmount")) = False Then
                m_ExcessShortageAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("ExcessShortageAmount")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_Amt")) = False Then
                ' The bill amount is read as stored; it is not recomputed from the gross, tax and
                ' discount columns read above.
                m_Bill_Receipt_Amt = CDbl(Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_Amt")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) = False Then
                m_PaymentMode = CInt(Reader.GetValue(Reader.GetOrdinal("PaymentMode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then
                m_TransactionValidity = CInt(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Cheque_Card_Number")) = False Then
                m_Cheque_Card_Number = CStr(Reader.GetValue(Reader.GetOrdinal("Cheque_Card_Number")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Cheque_CardExpiry_Date")) = False Then
                m_Cheque_CardExpiry_Date = CDate(Reader.GetValue(Reader.GetOrdinal("Cheque_CardExpiry_Date")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CardDetails")) = False Then
                m_CardDetails = CStr(Reader.GetValue(Reader.GetOrdinal("CardDetails")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) = False Then
                m_CustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("CustomerCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) = False Then
                m_SalesManCode = CInt(Reader.GetValue(Reader.GetOrdinal("SalesManCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) = False Then
                m_AreaCode = CInt(Reader.GetValue(Reader.GetOrdinal("AreaCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("OtherCredits")) = False Then
                m_OtherCredits = CDbl(Reader.GetValue(Reader.GetOrdinal("OtherCredits")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CancelledDateTime")) = False Then
                ' This reads the cancellation date-time; the separate time column is read next and
                ' goes to its own member.
                m_CancelledDateTime = CDate(Reader.GetValue(Reader.GetOrdinal("CancelledDateTime")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CancelledTime")) = False Then
                m_CancelledTime = CDate(Reader.GetValue(Reader.GetOrdinal("CancelledTime")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CancelledUser")) = False Then
                m_CancelledUser = CStr(Reader.GetValue(Reader.GetOrdinal("CancelledUser")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CancellationReason")) = False Then
                m_CancellationReason = CStr(Reader.GetValue(Reader.GetOrdinal("CancellationReason")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CollectionSalesManCode")) = False Then
                m_CollectionSalesManCode = CInt(Reader.GetValue(Reader.GetOrdinal("CollectionSalesManCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Bill_Voucher_Time")) = False Then
                m_Bill_Voucher_Time = CDate(Reader.GetValue(Reader.GetOrdinal("Bill_Voucher_Time")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FAUpdatedStatus")) = False Then
                ' CBool maps numeric values to False for 0 and True for any other value, so 1 and
                ' -1 both load as True; a text "True" or "False" is parsed as well.
                m_FAUpdatedStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FAUpdatedStatus")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("FACancelledStatus")) = False Then
                m_FACancelledStatus = CBool(Reader.GetValue(Reader.GetOrdinal("FACancelledStatus")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Remarks")) = False Then
                m_Remarks = CStr(Reader.GetValue(Reader.GetOrdinal("Remarks")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("CardType")) = False Then
                ' A NULL CardType leaves 0, which is also a valid Byte value, so 0 cannot be read
                ' as "no card type".
                m_CardType = CByte(Reader.GetValue(Reader.GetOrdinal("CardType")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) = False Then
                m_DivisionCode = CStr(Reader.GetValue(Reader.GetOrdinal("DivisionCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("BilledCustomerCode")) = False Then
                m_BilledCustomerCode = CInt(Reader.GetValue(Reader.GetOrdinal("BilledCustomerCode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ShiftNumber")) = False Then
                m_ShiftNumber = CInt(Reader.GetValue(Reader.GetOrdinal("ShiftNumber")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ShiftDate")) = False Then
                m_ShiftDate = CDate(Reader.GetValue(Reader.GetOrdinal("ShiftDate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("GoodsValue")) = False Then
                m_GoodsValue = CDbl(Reader.GetValue(Reader.GetOrdinal("GoodsValue")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DueDate")) = False Then
                m_DueDate = CDate(Reader.GetValue(Reader.GetOrdinal("DueDate")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("IsCCNRefund")) = False Then
                ' If this column is a bit type, GetValue yields a Boolean, and CInt turns True
                ' into -1, not 1, following Visual Basic's conversion rule.
                m_IsCCNRefund = CInt(Reader.GetValue(Reader.GetOrdinal("IsCCNRefund")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("LocationId")) = False Then
                m_LocationId = CInt(Reader.GetValue(Reader.GetOrdinal("LocationId")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("TempReceiptDateTime")) = False Then
                ' This is the last column. A failure on any earlier column leaves the members
                ' before it already assigned and the rest untouched, so the object holds a partial
                ' row when the exception reaches the caller.
                m_TempReceiptDateTime = CDate(Reader.GetValue(Reader.GetOrdinal("TempReceiptDateTime")))
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed on failure only, so the caller gets back a closed reader after
            ' an exception and an open one, still on the same row, after success.
            Reader.Close()
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Each column property repeats one pattern. Both get and set throw
    ''' NoCurrentCPaymentInformationException whenever the inherited IsAffected is True, so callers
    ''' must not touch any column while the instance is in that state.
    ''' </summary>
    Public Property TransactionNumber() As Integer
        Get
            If IsAffected = False Then
                ' The getter never queries the database; it returns whatever the last load or
                ' assignment left in the member.
                Return m_TransactionNumber
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' The ExpressionParams check runs before anything changes. If
                ' "@param_TransactionNumber" is already a key there, the setter throws
                ' ExpressionFoundException and leaves the member, DirtyFields and AssignmentParams
                ' as they were.
                If ExpressionParams.ContainsKey("@param_TransactionNumber") = True Then Throw New ExpressionFoundException("TransactionNumber")
                m_TransactionNumber = Value
                ' DirtyFields is keyed by the column name with the name itself as the value, so
                ' assigning TransactionNumber twice still leaves a single entry.
                DirtyFields("TransactionNumber") = "TransactionNumber"
                AssignmentParams("@param_TransactionNumber") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property Bill_Voucher_DateTime() As Date
        Get
            If IsAffected = False Then
                Return m_Bill_Voucher_DateTime
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            ' Because IsAffected is tested first, an instance in that state throws
            ' NoCurrentCPaymentInformationException even when ExpressionParams holds this key;
            ' ExpressionFoundException can only arise otherwise.
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Bill_Voucher_DateTime") = True Then Throw New ExpressionFoundException("Bill_Voucher_DateTime")
                m_Bill_Voucher_DateTime = Value
                ' Assigning a value equal to the current one still marks the column dirty and
                ' queues it; loading 100 into GrossAmount and then setting 100 again makes it a
                ' pending assignment.
                DirtyFields("Bill_Voucher_DateTime") = "Bill_Voucher_DateTime"
                AssignmentParams("@param_Bill_Voucher_DateTime") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Byte parameter limits callers to 0 to 255 at compile time, so an Integer source must be
    ''' converted first, and CByte(256) would fail before this setter runs.
    ''' </summary>
    Public Property SeriesTransID() As Byte
        Get
            If IsAffected = False Then
                Return m_SeriesTransID
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") = True Then Throw New ExpressionFoundException("SeriesTransID")
                m_SeriesTransID = Value
                DirtyFields("SeriesTransID") = "SeriesTransID"
                AssignmentParams("@param_SeriesTransID") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property SeriesName() As String
        Get
            If IsAffected = False Then
                Return m_SeriesName
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' String setters accept Nothing, store it, and put Nothing into AssignmentParams
                ' under this key; the getter then returns Nothing.
                If ExpressionParams.ContainsKey("@param_SeriesName") = True Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value
                DirtyFields("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            If IsAffected = False Then
                Return m_TransNo
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' No length, format or uniqueness check is made on the number here; any string
                ' reaches AssignmentParams as given.
                If ExpressionParams.ContainsKey("@param_TransNo") = True Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property ReceiptUserCode() As String
        Get
            If IsAffected = False Then
                Return m_ReceiptUserCode
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReceiptUserCode") = True Then Throw New ExpressionFoundException("ReceiptUserCode")
                m_ReceiptUserCode = Value
                DirtyFields("ReceiptUserCode") = "ReceiptUserCode"
                AssignmentParams("@param_ReceiptUserCode") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property ReceiptTerminalNumber() As Integer
        Get
            If IsAffected = False Then
                ' This returns the terminal number held in the member. It may be 0 either because
                ' the column was 0 or because it was NULL on a fresh instance.
                Return m_ReceiptTerminalNumber
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReceiptTerminalNumber") = True Then Throw New ExpressionFoundException("ReceiptTerminalNumber")
                m_ReceiptTerminalNumber = Value
                DirtyFields("ReceiptTerminalNumber") = "ReceiptTerminalNumber"
                AssignmentParams("@param_ReceiptTerminalNumber") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property TempReceiptNumber() As String
        Get
            If IsAffected = False Then
                Return m_TempReceiptNumber
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' The temporary receipt number and TempReceiptDateTime are set independently;
                ' assigning one does not touch or mark the other.
                If ExpressionParams.ContainsKey("@param_TempReceiptNumber") = True Then Throw New ExpressionFoundException("TempReceiptNumber")
                m_TempReceiptNumber = Value
                DirtyFields("TempReceiptNumber") = "TempReceiptNumber"
                AssignmentParams("@param_TempReceiptNumber") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property GrossAmount() As Double
        Get
            If IsAffected = False Then
                Return m_GrossAmount
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Double setters accept negatives, NaN and infinities, since no sign or range
                ' check happens before the value is queued.
                If ExpressionParams.ContainsKey("@param_GrossAmount") = True Then Throw New ExpressionFoundException("GrossAmount")
                m_GrossAmount = Value
                DirtyFields("GrossAmount") = "GrossAmount"
                AssignmentParams("@param_GrossAmount") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property TaxAmount() As Double
        Get
            If IsAffected = False Then
                Return m_TaxAmount
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Tax is stored as given and is not derived from GrossAmount or any rate here.
                If ExpressionParams.ContainsKey("@param_TaxAmount") = True Then Throw New ExpressionFoundException("TaxAmount")
                m_TaxAmount = Value
                DirtyFields("TaxAmount") = "TaxAmount"
                AssignmentParams("@param_TaxAmount") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property Bill_Receipt_DiscPercent() As Double
        Get
            If IsAffected = False Then
                Return m_Bill_Receipt_DiscPercent
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' Nothing is recalculated here: setting the percent to 10 on a GrossAmount of 200
                ' leaves Bill_Receipt_DiscAmount at its current value rather than 20, so both must
                ' be assigned if both should change.
                If ExpressionParams.ContainsKey("@param_Bill_Receipt_DiscPercent") = True Then Throw New ExpressionFoundException("Bill_Receipt_DiscPercent")
                m_Bill_Receipt_DiscPercent = Value
                DirtyFields("Bill_Receipt_DiscPercent") = "Bill_Receipt_DiscPercent"
                AssignmentParams("@param_Bill_Receipt_DiscPercent") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property Bill_Receipt_DiscAmount() As Double
        Get
            If IsAffected = False Then
                Return m_Bill_Receipt_DiscAmount
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Bill_Receipt_DiscAmount") = True Then Throw New ExpressionFoundException("Bill_Receipt_DiscAmount")
                m_Bill_Receipt_DiscAmount = Value
                DirtyFields("Bill_Receipt_DiscAmount") = "Bill_Receipt_DiscAmount"
                AssignmentParams("@param_Bill_Receipt_DiscAmount") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property ExcessShortageAmount() As Double
        Get
            If IsAffected = False Then
                Return m_ExcessShortageAmount
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' The value is signed, so a negative figure is kept as given, and no other amount
                ' is adjusted to balance it.
                If ExpressionParams.ContainsKey("@param_ExcessShortageAmount") = True Then Throw New ExpressionFoundException("ExcessShortageAmount")
                m_ExcessShortageAmount = Value
                DirtyFields("ExcessShortageAmount") = "ExcessShortageAmount"
                AssignmentParams("@param_ExcessShortageAmount") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property Bill_Receipt_Amt() As Double
        Get
            If IsAffected = False Then
                Return m_Bill_Receipt_Amt
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                ' The bill amount is whatever is assigned. With GrossAmount 200, TaxAmount 10 and
                ' DiscAmount 20, it keeps its old value until it is set directly, for example to
                ' 190.
                If ExpressionParams.ContainsKey("@param_Bill_Receipt_Amt") = True Then Throw New ExpressionFoundException("Bill_Receipt_Amt")
                m_Bill_Receipt_Amt = Value
                DirtyFields("Bill_Receipt_Amt") = "Bill_Receipt_Amt"
                AssignmentParams("@param_Bill_Receipt_Amt") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property PaymentMode() As Integer
        Get
            If IsAffected = False Then
                Return m_PaymentMode
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' An out-of-range mode is not rejected here; the Integer is stored and queued
                ' unchanged.
                If ExpressionParams.ContainsKey("@param_PaymentMode") = True Then Throw New ExpressionFoundException("PaymentMode")
                m_PaymentMode = Value
                DirtyFields("PaymentMode") = "PaymentMode"
                AssignmentParams("@param_PaymentMode") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property TransactionValidity() As Integer
        Get
            If IsAffected = False Then
                Return m_TransactionValidity
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' TransactionValidity follows the same unvalidated Integer pattern as PaymentMode.
                If ExpressionParams.ContainsKey("@param_TransactionValidity") = True Then Throw New ExpressionFoundException("TransactionValidity")
                m_TransactionValidity = Value
                DirtyFields("TransactionValidity") = "TransactionValidity"
                AssignmentParams("@param_TransactionValidity") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property Cheque_Card_Number() As String
        Get
            If IsAffected = False Then
                Return m_Cheque_Card_Number
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' The number is stored and queued exactly as given, with no masking, trimming or
                ' formatting applied in this class.
                If ExpressionParams.ContainsKey("@param_Cheque_Card_Number") = True Then Throw New ExpressionFoundException("Cheque_Card_Number")
                m_Cheque_Card_Number = Value
                DirtyFields("Cheque_Card_Number") = "Cheque_Card_Number"
                AssignmentParams("@param_Cheque_Card_Number") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property Cheque_CardExpiry_Date() As Date
        Get
            If IsAffected = False Then
                Return m_Cheque_CardExpiry_Date
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                ' Date is a value type, so an absent expiry date can only be held as some Date
                ' value such as #1/1/0001#; this setter does not turn any value into NULL.
                If ExpressionParams.ContainsKey("@param_Cheque_CardExpiry_Date") = True Then Throw New ExpressionFoundException("Cheque_CardExpiry_Date")
                m_Cheque_CardExpiry_Date = Value
                DirtyFields("Cheque_CardExpiry_Date") = "Cheque_CardExpiry_Date"
                AssignmentParams("@param_Cheque_CardExpiry_Date") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property CardDetails() As String
        Get
            If IsAffected = False Then
                Return m_CardDetails
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CardDetails") = True Then Throw New ExpressionFoundException("CardDetails")
                m_CardDetails = Value
                DirtyFields("CardDetails") = "CardDetails"
                AssignmentParams("@param_CardDetails") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property CustomerCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CustomerCode
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' CustomerCode and BilledCustomerCode are separate members, so changing one leaves
                ' the other and its DirtyFields entry untouched.
                If ExpressionParams.ContainsKey("@param_CustomerCode") = True Then Throw New ExpressionFoundException("CustomerCode")
                m_CustomerCode = Value
                DirtyFields("CustomerCode") = "CustomerCode"
                AssignmentParams("@param_CustomerCode") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property SalesManCode() As Integer
        Get
            If IsAffected = False Then
                Return m_SalesManCode
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' This salesman code is independent of CollectionSalesManCode, and either can be
                ' set without the other.
                If ExpressionParams.ContainsKey("@param_SalesManCode") = True Then Throw New ExpressionFoundException("SalesManCode")
                m_SalesManCode = Value
                DirtyFields("SalesManCode") = "SalesManCode"
                AssignmentParams("@param_SalesManCode") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property AreaCode() As Integer
        Get
            If IsAffected = False Then
                Return m_AreaCode
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AreaCode") = True Then Throw New ExpressionFoundException("AreaCode")
                m_AreaCode = Value
                DirtyFields("AreaCode") = "AreaCode"
                AssignmentParams("@param_AreaCode") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property OtherCredits() As Double
        Get
            If IsAffected = False Then
                Return m_OtherCredits
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OtherCredits") = True Then Throw New ExpressionFoundException("OtherCredits")
                m_OtherCredits = Value
                DirtyFields("OtherCredits") = "OtherCredits"
                AssignmentParams("@param_OtherCredits") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property CancelledDateTime() As Date
        Get
            If IsAffected = False Then
                Return m_CancelledDateTime
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                ' Setting the cancellation date-time does not set CancelledTime, CancelledUser,
                ' CancellationReason or FACancelledStatus; each must be assigned on its own to be
                ' queued.
                If ExpressionParams.ContainsKey("@param_CancelledDateTime") = True Then Throw New ExpressionFoundException("CancelledDateTime")
                m_CancelledDateTime = Value
                DirtyFields("CancelledDateTime") = "CancelledDateTime"
                AssignmentParams("@param_CancelledDateTime") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property CancelledTime() As Date
        Get
            If IsAffected = False Then
                Return m_CancelledTime
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CancelledTime") = True Then Throw New ExpressionFoundException("CancelledTime")
                m_CancelledTime = Value
                DirtyFields("CancelledTime") = "CancelledTime"
                AssignmentParams("@param_CancelledTime") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property CancelledUser() As String
        Get
            If IsAffected = False Then
                Return m_CancelledUser
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Like every String setter here, this accepts an empty string or Nothing without
                ' complaint.
                If ExpressionParams.ContainsKey("@param_CancelledUser") = True Then Throw New ExpressionFoundException("CancelledUser")
                m_CancelledUser = Value
                DirtyFields("CancelledUser") = "CancelledUser"
                AssignmentParams("@param_CancelledUser") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property CancellationReason() As String
        Get
            If IsAffected = False Then
                Return m_CancellationReason
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CancellationReason") = True Then Throw New ExpressionFoundException("CancellationReason")
                m_CancellationReason = Value
                DirtyFields("CancellationReason") = "CancellationReason"
                AssignmentParams("@param_CancellationReason") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property CollectionSalesManCode() As Integer
        Get
            If IsAffected = False Then
                Return m_CollectionSalesManCode
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' A separate column from SalesManCode, dirty-tracked and queued under its own
                ' "@param_CollectionSalesManCode" key.
                If ExpressionParams.ContainsKey("@param_CollectionSalesManCode") = True Then Throw New ExpressionFoundException("CollectionSalesManCode")
                m_CollectionSalesManCode = Value
                DirtyFields("CollectionSalesManCode") = "CollectionSalesManCode"
                AssignmentParams("@param_CollectionSalesManCode") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property Bill_Voucher_Time() As Date
        Get
            If IsAffected = False Then
                Return m_Bill_Voucher_Time
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                ' Holds a full Date, so setting only a time still carries whatever date part the
                ' caller's value has.
                If ExpressionParams.ContainsKey("@param_Bill_Voucher_Time") = True Then Throw New ExpressionFoundException("Bill_Voucher_Time")
                m_Bill_Voucher_Time = Value
                DirtyFields("Bill_Voucher_Time") = "Bill_Voucher_Time"
                AssignmentParams("@param_Bill_Voucher_Time") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property FAUpdatedStatus() As Boolean
        Get
            If IsAffected = False Then
                Return m_FAUpdatedStatus
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                ' The Boolean is queued as a Boolean; loading used CBool, so a stored 1 reads back
                ' as True, and writing True back depends on how the base class maps it.
                If ExpressionParams.ContainsKey("@param_FAUpdatedStatus") = True Then Throw New ExpressionFoundException("FAUpdatedStatus")
                m_FAUpdatedStatus = Value
                DirtyFields("FAUpdatedStatus") = "FAUpdatedStatus"
                AssignmentParams("@param_FAUpdatedStatus") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property FACancelledStatus() As Boolean
        Get
            If IsAffected = False Then
                Return m_FACancelledStatus
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                ' This flag is not derived from CancelledDateTime or any other cancellation field,
                ' so it can disagree with them unless the caller sets both.
                If ExpressionParams.ContainsKey("@param_FACancelledStatus") = True Then Throw New ExpressionFoundException("FACancelledStatus")
                m_FACancelledStatus = Value
                DirtyFields("FACancelledStatus") = "FACancelledStatus"
                AssignmentParams("@param_FACancelledStatus") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If IsAffected = False Then
                Return m_Remarks
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Remarks has no length limit in this class; the full string is queued.
                If ExpressionParams.ContainsKey("@param_Remarks") = True Then Throw New ExpressionFoundException("Remarks")
                m_Remarks = Value
                DirtyFields("Remarks") = "Remarks"
                AssignmentParams("@param_Remarks") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property CardType() As Byte
        Get
            If IsAffected = False Then
                Return m_CardType
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If IsAffected = False Then
                ' Same Byte limits as SeriesTransID; 0 is both the default and a value that can be
                ' assigned.
                If ExpressionParams.ContainsKey("@param_CardType") = True Then Throw New ExpressionFoundException("CardType")
                m_CardType = Value
                DirtyFields("CardType") = "CardType"
                AssignmentParams("@param_CardType") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property DivisionCode() As String
        Get
            If IsAffected = False Then
                Return m_DivisionCode
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                ' Because this code is a String, comparisons elsewhere on DivisionCode are
                ' textual, unlike the Integer codes.
                If ExpressionParams.ContainsKey("@param_DivisionCode") = True Then Throw New ExpressionFoundException("DivisionCode")
                m_DivisionCode = Value
                DirtyFields("DivisionCode") = "DivisionCode"
                AssignmentParams("@param_DivisionCode") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property BilledCustomerCode() As Integer
        Get
            If IsAffected = False Then
                Return m_BilledCustomerCode
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' BilledCustomerCode and CustomerCode can hold different values; nothing here
                ' copies one into the other.
                If ExpressionParams.ContainsKey("@param_BilledCustomerCode") = True Then Throw New ExpressionFoundException("BilledCustomerCode")
                m_BilledCustomerCode = Value
                DirtyFields("BilledCustomerCode") = "BilledCustomerCode"
                AssignmentParams("@param_BilledCustomerCode") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property ShiftNumber() As Integer
        Get
            If IsAffected = False Then
                Return m_ShiftNumber
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' ShiftNumber and ShiftDate are assigned independently; setting one does not mark
                ' the other dirty.
                If ExpressionParams.ContainsKey("@param_ShiftNumber") = True Then Throw New ExpressionFoundException("ShiftNumber")
                m_ShiftNumber = Value
                DirtyFields("ShiftNumber") = "ShiftNumber"
                AssignmentParams("@param_ShiftNumber") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property ShiftDate() As Date
        Get
            If IsAffected = False Then
                Return m_ShiftDate
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                ' The whole Date is queued, time part included, so a ShiftDate carrying 14:30 is
                ' passed on with 14:30.
                If ExpressionParams.ContainsKey("@param_ShiftDate") = True Then Throw New ExpressionFoundException("ShiftDate")
                m_ShiftDate = Value
                DirtyFields("ShiftDate") = "ShiftDate"
                AssignmentParams("@param_ShiftDate") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property GoodsValue() As Double
        Get
            If IsAffected = False Then
                Return m_GoodsValue
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Double)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_GoodsValue") = True Then Throw New ExpressionFoundException("GoodsValue")
                m_GoodsValue = Value
                DirtyFields("GoodsValue") = "GoodsValue"
                AssignmentParams("@param_GoodsValue") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property DueDate() As Date
        Get
            If IsAffected = False Then
                Return m_DueDate
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                ' No comparison with Bill_Voucher_DateTime is made, so a due date earlier than the
                ' bill date is accepted.
                If ExpressionParams.ContainsKey("@param_DueDate") = True Then Throw New ExpressionFoundException("DueDate")
                m_DueDate = Value
                DirtyFields("DueDate") = "DueDate"
                AssignmentParams("@param_DueDate") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property IsCCNRefund() As Integer
        Get
            If IsAffected = False Then
                Return m_IsCCNRefund
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsCCNRefund") = True Then Throw New ExpressionFoundException("IsCCNRefund")
                m_IsCCNRefund = Value
                DirtyFields("IsCCNRefund") = "IsCCNRefund"
                AssignmentParams("@param_IsCCNRefund") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property LocationId() As Integer
        Get
            If IsAffected = False Then
                Return m_LocationId
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsAffected = False Then
                ' LocationId is an ordinary Integer column with no lookup or range check here.
                If ExpressionParams.ContainsKey("@param_LocationId") = True Then Throw New ExpressionFoundException("LocationId")
                m_LocationId = Value
                DirtyFields("LocationId") = "LocationId"
                AssignmentParams("@param_LocationId") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

    Public Property TempReceiptDateTime() As Date
        Get
            If IsAffected = False Then
                Return m_TempReceiptDateTime
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Get
        Set(ByVal Value As Date)
            If IsAffected = False Then
                ' The last property follows the same order as the rest: check IsAffected, reject a
                ' column already in ExpressionParams, then update the member, DirtyFields and
                ' AssignmentParams in that sequence.
                If ExpressionParams.ContainsKey("@param_TempReceiptDateTime") = True Then Throw New ExpressionFoundException("TempReceiptDateTime")
                m_TempReceiptDateTime = Value
                DirtyFields("TempReceiptDateTime") = "TempReceiptDateTime"
                AssignmentParams("@param_TempReceiptDateTime") = Value
            Else
                Throw New NoCurrentCPaymentInformationException()
            End If
        End Set
    End Property

End Class
