' Maps one row of the SPaymentAdjustment table onto typed members of an abstract wrapper whose
' persistence machinery lives in GenericWrapper. Both constructors hand the connection, the
' optional transaction and, in the second form, a condition and lock flag to the base constructor,
' then name the table. SetFieldValuesToFieldMembers copies the current row of a data reader into
' the private fields, skipping NULL columns. Each property reads or writes one of those fields
' only while IsAffected is False. Setters also record the column in DirtyFields and its value in
' AssignmentParams under an "@param_" key, and they refuse any column that already has an entry in
' ExpressionParams.
Imports Fennoren.Win.ShopaidExceptions

<Serializable()> Public MustInherit Class GenericSPaymentAdjustment
    Inherits GenericWrapper


#Region "Field Member"

    ''' <summary>
    ''' Each private field holds the last value read from a row or assigned through its property. A
    ''' column that comes back as DBNull leaves its field untouched, so a new object keeps the type
    ''' default: 0, Nothing or the zero Date.
    ''' </summary>
    Private m_Voucher_Adjustment_No As Integer

    Private m_VoucherSno As Integer

    Private m_VoucherDate As Date

    ''' <summary>
    ''' This and m_RefTransId are Byte. CByte in the reader throws OverflowException for any stored
    ''' value outside 0 to 255, and that exception leaves through the generic catch in
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_SeriesTransId As Byte

    Private m_SeriesName As String

    Private m_TransNo As String

    ''' <summary>
    ''' AdjustmentTime is a separate Date column from VoucherDate. Nothing in this class derives one
    ''' from the other or keeps them in step.
    ''' </summary>
    Private m_AdjustmentTime As Date

    Private m_RefNo As Integer

    Private m_RefTransId As Byte

    Private m_RefSeriesName As String

    Private m_Invoice_Voucher_No As String

    Private m_Invoice_Voucher_Date As Date

    ''' <summary>
    ''' Amounts and the discount percentage are held as Double, so a value such as 0.1 read from the
    ''' row becomes a binary approximation rather than an exact decimal.
    ''' </summary>
    Private m_Invoice_Actual_Amount As Double

    Private m_AdjustedAmount As Double

    Private m_DiscountPercent As Double

    Private m_DiscountAmount As Double

    Private m_Excess_Shortage_Amount As Double

    Private m_OtherCredits As Double

    Private m_InvoiceDate As Date

    Private m_SupplierCode As String

    Private m_InvoiceNo As String

#End Region

    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Visual Basic requires the base constructor call to come first, so Table is assigned only
        ' after MyBase.New has returned. The same Me.Table value is the table name quoted in the
        ' missing-field error raised by SetFieldValuesToFieldMembers.
        MyBase.New(Connection, Transaction)
        MyBase.Table = "SPaymentAdjustment"
    End Sub
    'Constructor for Derived Classes requiring to be populated with values
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired go straight to the base constructor; this class never reads
        ' them itself.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "SPaymentAdjustment"
    End Sub

    'Place Code to return Field Members from Reader
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The method never calls Read, so the caller must already have positioned the reader on a
        ' row. Columns are loaded in declaration order, and each is located by name through
        ' GetOrdinal. A failure part-way leaves earlier fields overwritten and later ones
        ' unchanged. Derived classes that override this should call the base version so these
        ' columns are still loaded.
        Try
            ' Because DBNull columns are skipped rather than reset, a reload keeps earlier values.
            ' If m_DiscountAmount held 25 and the next row has NULL in DiscountAmount,
            ' m_DiscountAmount stays 25.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Voucher_Adjustment_No")) Then
                Me.m_Voucher_Adjustment_No = CInt(Reader.GetValue(Reader.GetOrdinal("Voucher_Adjustment_No")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherSno")) Then
                Me.m_VoucherSno = CInt(Reader.GetValue(Reader.GetOrdinal("VoucherSno")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then
                Me.m_VoucherDate = CDate(Reader.GetValue(Reader.GetOrdinal("VoucherDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                Me.m_SeriesTransId = CByte(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                Me.m_SeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("SeriesName")))
            End If

            ' Text columns go through CStr. A non-null value is converted to its string form
            ' instead of being rejected.
            If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                Me.m_TransNo = CStr(Reader.GetValue(Reader.GetOrdinal("TransNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then
                Me.m_AdjustmentTime = CDate(Reader.GetValue(Reader.GetOrdinal("AdjustmentTime")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefNo")) Then
                Me.m_RefNo = CInt(Reader.GetValue(Reader.GetOrdinal("RefNo")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefTransId")) Then
                Me.m_RefTransId = CByte(Reader.GetValue(Reader.GetOrdinal("RefTransId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefSeriesName")) Then
                Me.m_RefSeriesName = CStr(Reader.GetValue(Reader.GetOrdinal("RefSeriesName")))
            End If

            ' The invoice-related columns are read with the same pattern. Two of them,
            ' Invoice_Voucher_No and InvoiceNo, are separate String columns that are loaded
            ' independently.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoice_Voucher_No")) Then
                Me.m_Invoice_Voucher_No = CStr(Reader.GetValue(Reader.GetOrdinal("Invoice_Voucher_No")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoice_Voucher_Date")) Then
                Me.m_Invoice_Voucher_Date = CDate(Reader.GetValue(Reader.GetOrdinal("Invoice_Voucher_Date")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Invoice_Actual_Amount")) Then
                Me.m_Invoice_Actual_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Invoice_Actual_Amount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedAmount")) Then
                Me.m_AdjustedAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("AdjustedAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent")) Then
                Me.m_DiscountPercent = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountPercent")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then
                Me.m_DiscountAmount = CDbl(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Excess_Shortage_Amount")) Then
                Me.m_Excess_Shortage_Amount = CDbl(Reader.GetValue(Reader.GetOrdinal("Excess_Shortage_Amount")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredits")) Then
                Me.m_OtherCredits = CDbl(Reader.GetValue(Reader.GetOrdinal("OtherCredits")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                Me.m_InvoiceDate = CDate(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                Me.m_SupplierCode = CStr(Reader.GetValue(Reader.GetOrdinal("SupplierCode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNo")) Then
                Me.m_InvoiceNo = CStr(Reader.GetValue(Reader.GetOrdinal("InvoiceNo")))
            End If

        Catch IdxEx As IndexOutOfRangeException
            ' IndexOutOfRangeException is what the standard data readers raise from GetOrdinal for
            ' an unknown column name. The reader is closed before an ApplicationException quoting
            ' that message and Me.Table is raised, so the caller is left with a closed reader.
            Reader.Close()
            Throw New ApplicationException("The Field " & IdxEx.Message & " does not exist in table " & Me.Table)
        Catch Ex As Exception
            ' Any other failure, such as a conversion that cannot be made, also closes the reader
            ' before the same exception object is thrown again.
            Reader.Close()
            Throw Ex
        End Try
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Every property below follows one pattern: access is allowed only while IsAffected is False.
    ''' Otherwise both the getter and the setter throw NoCurrentSPaymentAdjustmentException.
    ''' </summary>
    Public Property Voucher_Adjustment_No() As Integer
        Get
            ' The getter returns the field as it stands. A column that was never loaded or
            ' assigned therefore yields the type default rather than an error.
            If (Not IsAffected) Then Return m_Voucher_Adjustment_No Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                ' The ExpressionParams check runs before anything changes. A rejected assignment
                ' therefore leaves the field, DirtyFields and AssignmentParams as they were, which
                ' means a column holds either an expression or a plain value, not both.
                If (ExpressionParams.ContainsKey("@param_Voucher_Adjustment_No")) Then Throw New ExpressionFoundException("Voucher_Adjustment_No")
                m_Voucher_Adjustment_No = Value
                ' DirtyFields is keyed by the column name and AssignmentParams by "@param_" plus
                ' the column name. Setting VoucherSno to 5 and then to 7 leaves one entry in each,
                ' with AssignmentParams holding 7.
                DirtyFields.Item("Voucher_Adjustment_No") = "Voucher_Adjustment_No"
                AssignmentParams("@param_Voucher_Adjustment_No") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    Public Property VoucherSno() As Integer
        Get
            If (Not IsAffected) Then Return m_VoucherSno Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_VoucherSno")) Then Throw New ExpressionFoundException("VoucherSno")
                m_VoucherSno = Value
                DirtyFields.Item("VoucherSno") = "VoucherSno"
                AssignmentParams("@param_VoucherSno") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    Public Property VoucherDate() As Date
        Get
            If (Not IsAffected) Then Return m_VoucherDate Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_VoucherDate")) Then Throw New ExpressionFoundException("VoucherDate")
                m_VoucherDate = Value
                DirtyFields.Item("VoucherDate") = "VoucherDate"
                AssignmentParams("@param_VoucherDate") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' A caller assigning a wider integer here has it converted to Byte before the setter runs, so
    ''' anything outside 0 to 255 fails at that conversion.
    ''' </summary>
    Public Property SeriesTransId() As Byte
        Get
            If (Not IsAffected) Then Return m_SeriesTransId Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SeriesTransId")) Then Throw New ExpressionFoundException("SeriesTransId")
                m_SeriesTransId = Value
                DirtyFields.Item("SeriesTransId") = "SeriesTransId"
                AssignmentParams("@param_SeriesTransId") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' String setters accept Nothing and store it unchanged in both the field and AssignmentParams.
    ''' </summary>
    Public Property SeriesName() As String
        Get
            If (Not IsAffected) Then Return m_SeriesName Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SeriesName")) Then Throw New ExpressionFoundException("SeriesName")
                m_SeriesName = Value
                DirtyFields.Item("SeriesName") = "SeriesName"
                AssignmentParams("@param_SeriesName") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    Public Property TransNo() As String
        Get
            If (Not IsAffected) Then Return m_TransNo Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_TransNo")) Then Throw New ExpressionFoundException("TransNo")
                m_TransNo = Value
                DirtyFields.Item("TransNo") = "TransNo"
                AssignmentParams("@param_TransNo") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    Public Property AdjustmentTime() As Date
        Get
            If (Not IsAffected) Then Return m_AdjustmentTime Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AdjustmentTime")) Then Throw New ExpressionFoundException("AdjustmentTime")
                m_AdjustmentTime = Value
                DirtyFields.Item("AdjustmentTime") = "AdjustmentTime"
                AssignmentParams("@param_AdjustmentTime") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' RefNo, RefTransId and RefSeriesName are independent columns. No code here checks that they
    ''' agree with one another or with SeriesTransId and SeriesName.
    ''' </summary>
    Public Property RefNo() As Integer
        Get
            If (Not IsAffected) Then Return m_RefNo Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RefNo")) Then Throw New ExpressionFoundException("RefNo")
                m_RefNo = Value
                DirtyFields.Item("RefNo") = "RefNo"
                AssignmentParams("@param_RefNo") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    Public Property RefTransId() As Byte
        Get
            If (Not IsAffected) Then Return m_RefTransId Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RefTransId")) Then Throw New ExpressionFoundException("RefTransId")
                m_RefTransId = Value
                DirtyFields.Item("RefTransId") = "RefTransId"
                AssignmentParams("@param_RefTransId") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    Public Property RefSeriesName() As String
        Get
            If (Not IsAffected) Then Return m_RefSeriesName Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_RefSeriesName")) Then Throw New ExpressionFoundException("RefSeriesName")
                m_RefSeriesName = Value
                DirtyFields.Item("RefSeriesName") = "RefSeriesName"
                AssignmentParams("@param_RefSeriesName") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    Public Property Invoice_Voucher_No() As String
        Get
            If (Not IsAffected) Then Return m_Invoice_Voucher_No Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Invoice_Voucher_No")) Then Throw New ExpressionFoundException("Invoice_Voucher_No")
                m_Invoice_Voucher_No = Value
                DirtyFields.Item("Invoice_Voucher_No") = "Invoice_Voucher_No"
                AssignmentParams("@param_Invoice_Voucher_No") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    Public Property Invoice_Voucher_Date() As Date
        Get
            If (Not IsAffected) Then Return m_Invoice_Voucher_Date Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Invoice_Voucher_Date")) Then Throw New ExpressionFoundException("Invoice_Voucher_Date")
                m_Invoice_Voucher_Date = Value
                DirtyFields.Item("Invoice_Voucher_Date") = "Invoice_Voucher_Date"
                AssignmentParams("@param_Invoice_Voucher_Date") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Any Double is stored here, including negatives. Nothing compares this value with
    ''' AdjustedAmount.
    ''' </summary>
    Public Property Invoice_Actual_Amount() As Double
        Get
            If (Not IsAffected) Then Return m_Invoice_Actual_Amount Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Invoice_Actual_Amount")) Then Throw New ExpressionFoundException("Invoice_Actual_Amount")
                m_Invoice_Actual_Amount = Value
                DirtyFields.Item("Invoice_Actual_Amount") = "Invoice_Actual_Amount"
                AssignmentParams("@param_Invoice_Actual_Amount") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' No check keeps AdjustedAmount within Invoice_Actual_Amount. For example, 600 against an
    ''' invoice amount of 500 is recorded as given.
    ''' </summary>
    Public Property AdjustedAmount() As Double
        Get
            If (Not IsAffected) Then Return m_AdjustedAmount Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_AdjustedAmount")) Then Throw New ExpressionFoundException("AdjustedAmount")
                m_AdjustedAmount = Value
                DirtyFields.Item("AdjustedAmount") = "AdjustedAmount"
                AssignmentParams("@param_AdjustedAmount") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountPercent is stored separately from DiscountAmount. Setting 10 on an invoice amount of
    ''' 500 leaves DiscountAmount unchanged instead of making it 50.
    ''' </summary>
    Public Property DiscountPercent() As Double
        Get
            If (Not IsAffected) Then Return m_DiscountPercent Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DiscountPercent")) Then Throw New ExpressionFoundException("DiscountPercent")
                m_DiscountPercent = Value
                DirtyFields.Item("DiscountPercent") = "DiscountPercent"
                AssignmentParams("@param_DiscountPercent") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' DiscountAmount is likewise recorded only as assigned. Callers that want it to match
    ''' DiscountPercent must set both properties themselves.
    ''' </summary>
    Public Property DiscountAmount() As Double
        Get
            If (Not IsAffected) Then Return m_DiscountAmount Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_DiscountAmount")) Then Throw New ExpressionFoundException("DiscountAmount")
                m_DiscountAmount = Value
                DirtyFields.Item("DiscountAmount") = "DiscountAmount"
                AssignmentParams("@param_DiscountAmount") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The sign of Excess_Shortage_Amount is not constrained, so both positive and negative
    ''' differences are stored exactly as given.
    ''' </summary>
    Public Property Excess_Shortage_Amount() As Double
        Get
            If (Not IsAffected) Then Return m_Excess_Shortage_Amount Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_Excess_Shortage_Amount")) Then Throw New ExpressionFoundException("Excess_Shortage_Amount")
                m_Excess_Shortage_Amount = Value
                DirtyFields.Item("Excess_Shortage_Amount") = "Excess_Shortage_Amount"
                AssignmentParams("@param_Excess_Shortage_Amount") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' OtherCredits follows the same pattern as the other amount properties and does not take part
    ''' in any calculation in this class.
    ''' </summary>
    Public Property OtherCredits() As Double
        Get
            If (Not IsAffected) Then Return m_OtherCredits Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_OtherCredits")) Then Throw New ExpressionFoundException("OtherCredits")
                m_OtherCredits = Value
                DirtyFields.Item("OtherCredits") = "OtherCredits"
                AssignmentParams("@param_OtherCredits") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceDate and Invoice_Voucher_Date are distinct Date columns. Setting one does not touch
    ''' the other.
    ''' </summary>
    Public Property InvoiceDate() As Date
        Get
            If (Not IsAffected) Then Return m_InvoiceDate Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_InvoiceDate")) Then Throw New ExpressionFoundException("InvoiceDate")
                m_InvoiceDate = Value
                DirtyFields.Item("InvoiceDate") = "InvoiceDate"
                AssignmentParams("@param_InvoiceDate") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' SupplierCode is stored as given, with no trimming or case change.
    ''' </summary>
    Public Property SupplierCode() As String
        Get
            If (Not IsAffected) Then Return m_SupplierCode Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_SupplierCode")) Then Throw New ExpressionFoundException("SupplierCode")
                m_SupplierCode = Value
                DirtyFields.Item("SupplierCode") = "SupplierCode"
                AssignmentParams("@param_SupplierCode") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' InvoiceNo is the last column the reader loads. It therefore keeps its previous value
    ''' whenever any earlier column lookup or conversion fails.
    ''' </summary>
    Public Property InvoiceNo() As String
        Get
            If (Not IsAffected) Then Return m_InvoiceNo Else Throw New NoCurrentSPaymentAdjustmentException()
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("@param_InvoiceNo")) Then Throw New ExpressionFoundException("InvoiceNo")
                m_InvoiceNo = Value
                DirtyFields.Item("InvoiceNo") = "InvoiceNo"
                AssignmentParams("@param_InvoiceNo") = Value
            Else : Throw New NoCurrentSPaymentAdjustmentException()
            End If
        End Set
    End Property
#End Region

End Class
