''' <summary>The base class that encapsulates a record in the <c>SPaymentAdjustment</c> table in the database. The inherited class should be created and maintained manually.</summary>
''' <seealso cref="SPaymentAdjustment"/>
<Serializable()> _
Public MustInherit Class GenericSPaymentAdjustment : Inherits GenericWrapper
#Region " Data Fields "

       ''' <summary>
       ''' Backing fields, one per column of the SPaymentAdjustment table, named after the columns.
       ''' Each holds the value last read by SetFieldValuesToFieldMembers or last assigned through
       ''' its property setter. The loader skips a column that reads as DBNull, so its field keeps
       ''' what it had before: on a fresh object that is 0 for numbers, DateTime.MinValue for dates
       ''' and Nothing for strings.
       ''' </summary>
       Private m_Voucher_Adjustment_No As Integer
       Private m_VoucherSno As Integer
       Private m_VoucherDate As DateTime
       ''' <summary>
       ''' A Byte holds only 0 to 255, so this field and m_RefTransId cannot carry larger
       ''' identifiers. A column value outside that range makes the CType in the loader throw
       ''' instead of being stored.
       ''' </summary>
       Private m_SeriesTransId As Byte
       Private m_SeriesName As String
       Private m_TransNo As String
       Private m_AdjustmentTime As DateTime
       Private m_RefNo As Integer
       Private m_RefTransId As Byte
       Private m_RefSeriesName As String
       Private m_Invoice_Voucher_No As String
       Private m_Invoice_Voucher_Date As DateTime
       ''' <summary>
       ''' The amount and percent fields are Double, so sums of them can carry binary rounding. For
       ''' example, 0.1 + 0.2 is not exactly 0.3, which matters when amounts are compared for
       ''' equality.
       ''' </summary>
       Private m_Invoice_Actual_Amount As Double
       Private m_AdjustedAmount As Double
       Private m_DiscountPercent As Double
       Private m_DiscountAmount As Double
       Private m_Excess_Shortage_Amount As Double
       Private m_OtherCredits As Double
       Private m_InvoiceDate As DateTime
       Private m_SupplierCode As String
       Private m_InvoiceNo As String
#End Region 

#Region " Properties "

       ''' <summary>
       ''' Every property in this region follows one pattern: a guarded getter, plus a setter that
       ''' stores the value locally and records it for the base class to write. Only the column name
       ''' and the value type change between them.
       ''' </summary>
       Public Property Voucher_Adjustment_No() As Integer
           Get
               ' The getter returns the cached field only while IsAffected is False. Otherwise it
               ' throws NoCurrentSPaymentAdjustmentException rather than return a possibly stale
               ' value.
               If Not Me.IsAffected Then
                   Return m_Voucher_Adjustment_No
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not Me.IsAffected Then
                   ' A column that already has an entry under "@param_" plus its name in
                   ' ExpressionParams cannot also take a plain value. The setter throws
                   ' ExpressionFoundException naming the column, and it leaves the field,
                   ' DirtyFields and AssignmentParams unchanged.
                   If Me.ExpressionParams.ContainsKey("@param_Voucher_Adjustment_No") Then
                       Throw New ExpressionFoundException("Voucher_Adjustment_No")
                   Else
                       ' The three steps happen together, so the local field, the dirty marker and
                       ' the parameter value stay in agreement. Leaving out one of them would let
                       ' the property read one value while a different value, or none, is recorded
                       ' for the database.
                       m_Voucher_Adjustment_No = Value
                       ' DirtyFields is keyed by the bare column name, with the same name as its
                       ' value. Setting the property again goes through the indexer and so
                       ' replaces that one entry instead of adding a second.
                       Me.DirtyFields("Voucher_Adjustment_No") = "Voucher_Adjustment_No"
                       ' The parameter key is "@param_" followed by the column name. Setting this
                       ' property to 7 stores 7 under "@param_Voucher_Adjustment_No", and a later
                       ' set to 9 replaces it with 9.
                       Me.AssignmentParams("@param_Voucher_Adjustment_No") = Value
                   End If
               Else
                   ' The setter applies the same IsAffected guard as the getter, so writes are
                   ' refused in exactly the state where reads are refused.
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       Public Property VoucherSno() As Integer
           Get
               If Not Me.IsAffected Then
                   Return m_VoucherSno
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_VoucherSno") Then
                       Throw New ExpressionFoundException("VoucherSno")
                   Else
                       m_VoucherSno = Value
                       Me.DirtyFields("VoucherSno") = "VoucherSno"
                       Me.AssignmentParams("@param_VoucherSno") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' A DateTime is stored as given. The setter does no time-zone or Kind conversion and does
       ''' not strip the time part.
       ''' </summary>
       Public Property VoucherDate() As DateTime
           Get
               If Not Me.IsAffected Then
                   Return m_VoucherDate
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_VoucherDate") Then
                       Throw New ExpressionFoundException("VoucherDate")
                   Else
                       m_VoucherDate = Value
                       Me.DirtyFields("VoucherDate") = "VoucherDate"
                       Me.AssignmentParams("@param_VoucherDate") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' The Byte type bounds this value to 0 to 255. The setter adds no range check of its own.
       ''' </summary>
       Public Property SeriesTransId() As Byte
           Get
               If Not Me.IsAffected Then
                   Return m_SeriesTransId
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Byte)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then
                       Throw New ExpressionFoundException("SeriesTransId")
                   Else
                       m_SeriesTransId = Value
                       Me.DirtyFields("SeriesTransId") = "SeriesTransId"
                       Me.AssignmentParams("@param_SeriesTransId") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' String setters accept Nothing and empty strings as they are. They do not trim or check
       ''' length, so the database column limits are the only constraint.
       ''' </summary>
       Public Property SeriesName() As String
           Get
               If Not Me.IsAffected Then
                   Return m_SeriesName
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then
                       Throw New ExpressionFoundException("SeriesName")
                   Else
                       m_SeriesName = Value
                       Me.DirtyFields("SeriesName") = "SeriesName"
                       Me.AssignmentParams("@param_SeriesName") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same pattern for TransNo. The value is text, so any leading zeros given are kept.
       ''' </summary>
       Public Property TransNo() As String
           Get
               If Not Me.IsAffected Then
                   Return m_TransNo
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_TransNo") Then
                       Throw New ExpressionFoundException("TransNo")
                   Else
                       m_TransNo = Value
                       Me.DirtyFields("TransNo") = "TransNo"
                       Me.AssignmentParams("@param_TransNo") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' AdjustmentTime is stored with whatever date and time parts the caller supplies, with no
       ''' defaulting to the current time here.
       ''' </summary>
       Public Property AdjustmentTime() As DateTime
           Get
               If Not Me.IsAffected Then
                   Return m_AdjustmentTime
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_AdjustmentTime") Then
                       Throw New ExpressionFoundException("AdjustmentTime")
                   Else
                       m_AdjustmentTime = Value
                       Me.DirtyFields("AdjustmentTime") = "AdjustmentTime"
                       Me.AssignmentParams("@param_AdjustmentTime") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' RefNo is an Integer, like VoucherSno, and has no checks beyond the shared guard and
       ''' expression test.
       ''' </summary>
       Public Property RefNo() As Integer
           Get
               If Not Me.IsAffected Then
                   Return m_RefNo
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_RefNo") Then
                       Throw New ExpressionFoundException("RefNo")
                   Else
                       m_RefNo = Value
                       Me.DirtyFields("RefNo") = "RefNo"
                       Me.AssignmentParams("@param_RefNo") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       Public Property RefTransId() As Byte
           Get
               If Not Me.IsAffected Then
                   Return m_RefTransId
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Byte)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_RefTransId") Then
                       Throw New ExpressionFoundException("RefTransId")
                   Else
                       m_RefTransId = Value
                       Me.DirtyFields("RefTransId") = "RefTransId"
                       Me.AssignmentParams("@param_RefTransId") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same pattern for RefSeriesName, a free-form string.
       ''' </summary>
       Public Property RefSeriesName() As String
           Get
               If Not Me.IsAffected Then
                   Return m_RefSeriesName
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_RefSeriesName") Then
                       Throw New ExpressionFoundException("RefSeriesName")
                   Else
                       m_RefSeriesName = Value
                       Me.DirtyFields("RefSeriesName") = "RefSeriesName"
                       Me.AssignmentParams("@param_RefSeriesName") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same pattern for Invoice_Voucher_No. The setter does not check it against InvoiceNo or
       ''' any other field.
       ''' </summary>
       Public Property Invoice_Voucher_No() As String
           Get
               If Not Me.IsAffected Then
                   Return m_Invoice_Voucher_No
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Invoice_Voucher_No") Then
                       Throw New ExpressionFoundException("Invoice_Voucher_No")
                   Else
                       m_Invoice_Voucher_No = Value
                       Me.DirtyFields("Invoice_Voucher_No") = "Invoice_Voucher_No"
                       Me.AssignmentParams("@param_Invoice_Voucher_No") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same pattern for Invoice_Voucher_Date. It is independent of VoucherDate and InvoiceDate,
       ''' and the setter does no date comparison.
       ''' </summary>
       Public Property Invoice_Voucher_Date() As DateTime
           Get
               If Not Me.IsAffected Then
                   Return m_Invoice_Voucher_Date
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Invoice_Voucher_Date") Then
                       Throw New ExpressionFoundException("Invoice_Voucher_Date")
                   Else
                       m_Invoice_Voucher_Date = Value
                       Me.DirtyFields("Invoice_Voucher_Date") = "Invoice_Voucher_Date"
                       Me.AssignmentParams("@param_Invoice_Voucher_Date") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' No setter in this class derives one amount from another, and none checks amounts against
       ''' each other. For example, AdjustedAmount is not limited to Invoice_Actual_Amount.
       ''' </summary>
       Public Property Invoice_Actual_Amount() As Double
           Get
               If Not Me.IsAffected Then
                   Return m_Invoice_Actual_Amount
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Double)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Invoice_Actual_Amount") Then
                       Throw New ExpressionFoundException("Invoice_Actual_Amount")
                   Else
                       m_Invoice_Actual_Amount = Value
                       Me.DirtyFields("Invoice_Actual_Amount") = "Invoice_Actual_Amount"
                       Me.AssignmentParams("@param_Invoice_Actual_Amount") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same pattern for AdjustedAmount. Any Double, including a negative one, is accepted.
       ''' </summary>
       Public Property AdjustedAmount() As Double
           Get
               If Not Me.IsAffected Then
                   Return m_AdjustedAmount
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Double)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_AdjustedAmount") Then
                       Throw New ExpressionFoundException("AdjustedAmount")
                   Else
                       m_AdjustedAmount = Value
                       Me.DirtyFields("AdjustedAmount") = "AdjustedAmount"
                       Me.AssignmentParams("@param_AdjustedAmount") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Setting DiscountPercent does not recompute DiscountAmount. With an actual amount of 1000
       ''' and 2 percent, DiscountAmount stays as it was instead of becoming 20, so callers must set
       ''' both.
       ''' </summary>
       Public Property DiscountPercent() As Double
           Get
               If Not Me.IsAffected Then
                   Return m_DiscountPercent
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Double)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_DiscountPercent") Then
                       Throw New ExpressionFoundException("DiscountPercent")
                   Else
                       m_DiscountPercent = Value
                       Me.DirtyFields("DiscountPercent") = "DiscountPercent"
                       Me.AssignmentParams("@param_DiscountPercent") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       Public Property DiscountAmount() As Double
           Get
               If Not Me.IsAffected Then
                   Return m_DiscountAmount
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Double)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_DiscountAmount") Then
                       Throw New ExpressionFoundException("DiscountAmount")
                   Else
                       m_DiscountAmount = Value
                       Me.DirtyFields("DiscountAmount") = "DiscountAmount"
                       Me.AssignmentParams("@param_DiscountAmount") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same pattern for Excess_Shortage_Amount. The sign of the value is kept as given.
       ''' </summary>
       Public Property Excess_Shortage_Amount() As Double
           Get
               If Not Me.IsAffected Then
                   Return m_Excess_Shortage_Amount
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Double)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Excess_Shortage_Amount") Then
                       Throw New ExpressionFoundException("Excess_Shortage_Amount")
                   Else
                       m_Excess_Shortage_Amount = Value
                       Me.DirtyFields("Excess_Shortage_Amount") = "Excess_Shortage_Amount"
                       Me.AssignmentParams("@param_Excess_Shortage_Amount") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same pattern for OtherCredits, a free-standing Double.
       ''' </summary>
       Public Property OtherCredits() As Double
           Get
               If Not Me.IsAffected Then
                   Return m_OtherCredits
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As Double)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_OtherCredits") Then
                       Throw New ExpressionFoundException("OtherCredits")
                   Else
                       m_OtherCredits = Value
                       Me.DirtyFields("OtherCredits") = "OtherCredits"
                       Me.AssignmentParams("@param_OtherCredits") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       Public Property InvoiceDate() As DateTime
           Get
               If Not Me.IsAffected Then
                   Return m_InvoiceDate
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_InvoiceDate") Then
                       Throw New ExpressionFoundException("InvoiceDate")
                   Else
                       m_InvoiceDate = Value
                       Me.DirtyFields("InvoiceDate") = "InvoiceDate"
                       Me.AssignmentParams("@param_InvoiceDate") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       ''' <summary>
       ''' Same pattern for SupplierCode. The setter does not look the code up anywhere.
       ''' </summary>
       Public Property SupplierCode() As String
           Get
               If Not Me.IsAffected Then
                   Return m_SupplierCode
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SupplierCode") Then
                       Throw New ExpressionFoundException("SupplierCode")
                   Else
                       m_SupplierCode = Value
                       Me.DirtyFields("SupplierCode") = "SupplierCode"
                       Me.AssignmentParams("@param_SupplierCode") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
       Public Property InvoiceNo() As String
           Get
               If Not Me.IsAffected Then
                   Return m_InvoiceNo
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Get
           Set(ByVal Value As String)
               If Not Me.IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_InvoiceNo") Then
                       Throw New ExpressionFoundException("InvoiceNo")
                   Else
                       m_InvoiceNo = Value
                       Me.DirtyFields("InvoiceNo") = "InvoiceNo"
                       Me.AssignmentParams("@param_InvoiceNo") = Value
                   End If
               Else
                   Throw New NoCurrentSPaymentAdjustmentException
               End If
           End Set
       End Property
#End Region 

#Region " Class Construction "

	''' <summary>
	''' This constructor takes only a connection and an optional transaction. It passes both to
	''' GenericWrapper, then sets Table so the base class operations are named against
	''' SPaymentAdjustment.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           MyBase.New(Connection, Transaction)
           Me.Table = "SPaymentAdjustment"
	End Sub

       ''' <summary>
       ''' This constructor also forwards a Condition string and an IsLockRequired flag, defaulting
       ''' to False, to the base constructor. Table is set afterwards in the same way as in the
       ''' other constructor.
       ''' </summary>
       Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
           Me.Table = "SPaymentAdjustment"
	End Sub
#End Region 

#Region " LoadFromReader "
	''' <summary>
	''' Copies one row from an open reader into the backing fields by column name. The reader must
	''' already be positioned on a row. The reader must also expose every column named here, because
	''' GetOrdinal throws for a name the reader does not have.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		' The columns are read in the same order as the fields are declared. An exception on one
		' column therefore leaves the fields already read updated and the rest untouched.
		Try
               ' Each column is looked up by name twice: once to test for DBNull and once to fetch
               ' the value. A DBNull column is skipped, so its field keeps its earlier contents.
               If Not Reader.IsDBNull(Reader.GetOrdinal("Voucher_Adjustment_No")) Then
                   ' CType converts the boxed column value. A column of a type that cannot be
                   ' converted to Integer makes this line throw.
                   m_Voucher_Adjustment_No = CType(Reader.GetValue(Reader.GetOrdinal("Voucher_Adjustment_No")), Integer)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherSno")) Then
                   m_VoucherSno = CType(Reader.GetValue(Reader.GetOrdinal("VoucherSno")), Integer)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("VoucherDate")) Then
                   ' Date columns must hold values convertible to DateTime. The time part is kept
                   ' as stored.
                   m_VoucherDate = CType(Reader.GetValue(Reader.GetOrdinal("VoucherDate")), DateTime)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then
                   ' The conversion to Byte throws if the stored number is outside 0 to 255, so
                   ' the loader stops at this column in that case.
                   m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
                   ' String columns are copied as read, with no trimming, so padding from
                   ' fixed-width columns stays in the value.
                   m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then
                   m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then
                   m_AdjustmentTime = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentTime")), DateTime)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("RefNo")) Then
                   m_RefNo = CType(Reader.GetValue(Reader.GetOrdinal("RefNo")), Integer)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("RefTransId")) Then
                   m_RefTransId = CType(Reader.GetValue(Reader.GetOrdinal("RefTransId")), Byte)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("RefSeriesName")) Then
                   m_RefSeriesName = CType(Reader.GetValue(Reader.GetOrdinal("RefSeriesName")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Invoice_Voucher_No")) Then
                   m_Invoice_Voucher_No = CType(Reader.GetValue(Reader.GetOrdinal("Invoice_Voucher_No")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Invoice_Voucher_Date")) Then
                   m_Invoice_Voucher_Date = CType(Reader.GetValue(Reader.GetOrdinal("Invoice_Voucher_Date")), DateTime)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Invoice_Actual_Amount")) Then
                   ' Numeric amount columns are converted to Double whatever numeric type the
                   ' reader returns for them.
                   m_Invoice_Actual_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Invoice_Actual_Amount")), Double)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedAmount")) Then
                   m_AdjustedAmount = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedAmount")), Double)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent")) Then
                   ' DiscountPercent is read as stored. The loader does not recompute it against
                   ' DiscountAmount or the invoice amount.
                   m_DiscountPercent = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercent")), Double)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then
                   m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("Excess_Shortage_Amount")) Then
                   m_Excess_Shortage_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Excess_Shortage_Amount")), Double)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredits")) Then
                   m_OtherCredits = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredits")), Double)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceDate")) Then
                   m_InvoiceDate = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceDate")), DateTime)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then
                   ' SupplierCode is read like the other text columns, and a DBNull leaves any
                   ' earlier code in place.
                   m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")), String)
               End If
               If Not Reader.IsDBNull(Reader.GetOrdinal("InvoiceNo")) Then
                   ' InvoiceNo is the last column read. After this line, every non-null column in
                   ' the row has been copied to its field.
                   m_InvoiceNo = CType(Reader.GetValue(Reader.GetOrdinal("InvoiceNo")), String)
               End If
		Catch ex As Exception
			' Any failure from GetOrdinal, IsDBNull, GetValue or a conversion is passed on to the
			' caller. No field is rolled back, so the fields read before the failure keep their
			' new values.
			Throw ex
		End Try
	End Sub

#End Region 

End Class
