' Maps one row of the CPaymentAdjustment table onto typed members for a MustInherit, serializable
' wrapper built on GenericWrapper. Rows come in through SetFieldValuesToFieldMembers, which copies
' reader columns straight into the private fields. Changes go out through the property setters,
' which record each changed column in DirtyFields and its value in AssignmentParams under an
' "@param_" key. Every getter and setter first checks IsAffected and throws
' NoCurrentCPaymentAdjustmentException when it is True, and a setter also refuses a column whose
' "@param_" key is already in ExpressionParams. The constructors pass connection, transaction and
' condition to the base class and then set Table to the table name.
Imports Fennoren
<System.Serializable()> _
Public MustInherit Class GenericCPaymentAdjustment
	Inherits GenericWrapper


#Region "Pre-Declared Fields"
	''' <summary>
	''' Backing fields hold the last loaded or assigned value. A DBNull column leaves its field
	''' unchanged, so Integer, Byte and Double fields keep 0, String fields keep Nothing and Date
	''' fields keep Date.MinValue unless something set them earlier.
	''' </summary>
	Private m_Receipt_Adjustment_No As Integer
	Private m_ReceiptSno As Integer
	''' <summary>
	''' Byte fields such as this one hold only 0 to 255, whether the value arrives through the
	''' setter or through the reader conversion.
	''' </summary>
	Private m_SeriesTransId As Byte
	Private m_SeriesName As String
	Private m_TransNo As String
	Private m_ReceiptDate As Date
	Private m_AdjustmentTime As Date
	Private m_RefNo As Integer
	Private m_RefTransId As Byte
	Private m_RefSeriesName As String
	Private m_Bill_Receipt_No As String
	Private m_Bill_Receipt_Date As Date
	''' <summary>
	''' Amounts and the percentage are Double, so they are binary floating point and sums of them
	''' can carry small rounding differences; for example, 0.1 + 0.2 is not exactly 0.3.
	''' </summary>
	Private m_Bill_Actual_Amount As Double
	Private m_AdjustedAmount As Double
	Private m_DiscountPercent As Double
	Private m_DiscountAmount As Double
	Private m_Excess_Shortage_Amount As Double
	Private m_OtherCredits As Double
	Private m_BillDate As Date
	Private m_CustomerCode As Integer
	Private m_AreaCode As Integer
	Private m_SalesManCode As Integer
	Private m_CollectionSalesManCode As Integer
	Private m_TransportBill As Byte
	Private m_DivisionCode As String
	Private m_BilledCustomerCode As Integer
#End Region

#Region "Field Properties"
	''' <summary>
	''' Every property below follows one pattern. The getter returns the field only while IsAffected
	''' is False and otherwise throws NoCurrentCPaymentAdjustmentException. The setter checks
	''' IsAffected and ExpressionParams before it stores anything.
	''' </summary>
	Public Property Receipt_Adjustment_No() As Integer
		Get
			' When IsAffected is True the Return is skipped and control falls to the Throw on the
			' next line, so no path returns a default value.
			If Not Me.IsAffected Then Return m_Receipt_Adjustment_No
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				' A column whose "@param_Receipt_Adjustment_No" key is already in ExpressionParams
				' cannot also take a plain value. The check runs before the field is touched, so a
				' refused set leaves the field, DirtyFields and AssignmentParams as they were.
				If Me.ExpressionParams.ContainsKey("@param_Receipt_Adjustment_No") Then Throw New ExpressionFoundException("Receipt_Adjustment_No")
				m_Receipt_Adjustment_No = Value
				' The column name written to DirtyFields, the "@param_" key written to
				' AssignmentParams and the checked ExpressionParams key are all string literals
				' that must agree with the column names read in SetFieldValuesToFieldMembers.
				' Nothing else ties property, column and parameter together.
				Me.DirtyFields("Receipt_Adjustment_No") = "Receipt_Adjustment_No"
				Me.AssignmentParams("@param_Receipt_Adjustment_No") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property ReceiptSno() As Integer
		Get
			If Not Me.IsAffected Then Return m_ReceiptSno
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ReceiptSno") Then Throw New ExpressionFoundException("ReceiptSno")
				m_ReceiptSno = Value
				' As an example, setting ReceiptSno to 5 stores 5 in m_ReceiptSno, writes
				' "ReceiptSno" under the key "ReceiptSno", and writes 5 under "@param_ReceiptSno".
				' A second set to 7 writes to the same two keys.
				Me.DirtyFields("ReceiptSno") = "ReceiptSno"
				Me.AssignmentParams("@param_ReceiptSno") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' The Byte type limits the value to 0 to 255 before the setter runs, so a caller converting
	''' 300 fails in its own conversion and the setter is never reached.
	''' </summary>
	Public Property SeriesTransId() As Byte
		Get
			If Not Me.IsAffected Then Return m_SeriesTransId
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Byte)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SeriesTransId") Then Throw New ExpressionFoundException("SeriesTransId")
				m_SeriesTransId = Value
				Me.DirtyFields("SeriesTransId") = "SeriesTransId"
				Me.AssignmentParams("@param_SeriesTransId") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' Nothing and empty strings are accepted and marked dirty like any other value. The setter
	''' does no trimming or length check.
	''' </summary>
	Public Property SeriesName() As String
		Get
			If Not Me.IsAffected Then Return m_SeriesName
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")
				m_SeriesName = Value
				Me.DirtyFields("SeriesName") = "SeriesName"
				Me.AssignmentParams("@param_SeriesName") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property TransNo() As String
		Get
			If Not Me.IsAffected Then Return m_TransNo
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
				m_TransNo = Value
				Me.DirtyFields("TransNo") = "TransNo"
				Me.AssignmentParams("@param_TransNo") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' For a row whose ReceiptDate was DBNull and never set, the getter returns Date.MinValue
	''' rather than a null.
	''' </summary>
	Public Property ReceiptDate() As Date
		Get
			If Not Me.IsAffected Then Return m_ReceiptDate
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ReceiptDate") Then Throw New ExpressionFoundException("ReceiptDate")
				m_ReceiptDate = Value
				Me.DirtyFields("ReceiptDate") = "ReceiptDate"
				Me.AssignmentParams("@param_ReceiptDate") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' Holds a full Date including time of day. The setter stores it as given, with no rounding or
	''' comparison against ReceiptDate.
	''' </summary>
	Public Property AdjustmentTime() As Date
		Get
			If Not Me.IsAffected Then Return m_AdjustmentTime
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AdjustmentTime") Then Throw New ExpressionFoundException("AdjustmentTime")
				m_AdjustmentTime = Value
				Me.DirtyFields("AdjustmentTime") = "AdjustmentTime"
				Me.AssignmentParams("@param_AdjustmentTime") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' RefNo, RefTransId and RefSeriesName are set one by one, and nothing here checks that they
	''' describe a consistent reference.
	''' </summary>
	Public Property RefNo() As Integer
		Get
			If Not Me.IsAffected Then Return m_RefNo
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_RefNo") Then Throw New ExpressionFoundException("RefNo")
				m_RefNo = Value
				Me.DirtyFields("RefNo") = "RefNo"
				Me.AssignmentParams("@param_RefNo") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property RefTransId() As Byte
		Get
			If Not Me.IsAffected Then Return m_RefTransId
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Byte)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_RefTransId") Then Throw New ExpressionFoundException("RefTransId")
				m_RefTransId = Value
				Me.DirtyFields("RefTransId") = "RefTransId"
				Me.AssignmentParams("@param_RefTransId") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property RefSeriesName() As String
		Get
			If Not Me.IsAffected Then Return m_RefSeriesName
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_RefSeriesName") Then Throw New ExpressionFoundException("RefSeriesName")
				m_RefSeriesName = Value
				Me.DirtyFields("RefSeriesName") = "RefSeriesName"
				Me.AssignmentParams("@param_RefSeriesName") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' Stored as a String, unlike the Integer RefNo above, so leading zeros or letters in the value
	''' survive unchanged.
	''' </summary>
	Public Property Bill_Receipt_No() As String
		Get
			If Not Me.IsAffected Then Return m_Bill_Receipt_No
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Bill_Receipt_No") Then Throw New ExpressionFoundException("Bill_Receipt_No")
				m_Bill_Receipt_No = Value
				Me.DirtyFields("Bill_Receipt_No") = "Bill_Receipt_No"
				Me.AssignmentParams("@param_Bill_Receipt_No") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property Bill_Receipt_Date() As Date
		Get
			If Not Me.IsAffected Then Return m_Bill_Receipt_Date
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Bill_Receipt_Date") Then Throw New ExpressionFoundException("Bill_Receipt_Date")
				m_Bill_Receipt_Date = Value
				Me.DirtyFields("Bill_Receipt_Date") = "Bill_Receipt_Date"
				Me.AssignmentParams("@param_Bill_Receipt_Date") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' Bill_Actual_Amount and AdjustedAmount are independent members; no setter derives one from
	''' the other or checks that one stays within the other.
	''' </summary>
	Public Property Bill_Actual_Amount() As Double
		Get
			If Not Me.IsAffected Then Return m_Bill_Actual_Amount
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Bill_Actual_Amount") Then Throw New ExpressionFoundException("Bill_Actual_Amount")
				m_Bill_Actual_Amount = Value
				Me.DirtyFields("Bill_Actual_Amount") = "Bill_Actual_Amount"
				Me.AssignmentParams("@param_Bill_Actual_Amount") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property AdjustedAmount() As Double
		Get
			If Not Me.IsAffected Then Return m_AdjustedAmount
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AdjustedAmount") Then Throw New ExpressionFoundException("AdjustedAmount")
				m_AdjustedAmount = Value
				Me.DirtyFields("AdjustedAmount") = "AdjustedAmount"
				Me.AssignmentParams("@param_AdjustedAmount") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' DiscountPercent and DiscountAmount are stored independently. Neither setter computes or
	''' updates the other, so a caller that changes one must also set the other if both are to
	''' agree.
	''' </summary>
	Public Property DiscountPercent() As Double
		Get
			If Not Me.IsAffected Then Return m_DiscountPercent
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DiscountPercent") Then Throw New ExpressionFoundException("DiscountPercent")
				m_DiscountPercent = Value
				Me.DirtyFields("DiscountPercent") = "DiscountPercent"
				Me.AssignmentParams("@param_DiscountPercent") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property DiscountAmount() As Double
		Get
			If Not Me.IsAffected Then Return m_DiscountAmount
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DiscountAmount") Then Throw New ExpressionFoundException("DiscountAmount")
				m_DiscountAmount = Value
				Me.DirtyFields("DiscountAmount") = "DiscountAmount"
				Me.AssignmentParams("@param_DiscountAmount") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' Any Double is stored as given, including negative values; the setter has no sign or range
	''' check.
	''' </summary>
	Public Property Excess_Shortage_Amount() As Double
		Get
			If Not Me.IsAffected Then Return m_Excess_Shortage_Amount
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_Excess_Shortage_Amount") Then Throw New ExpressionFoundException("Excess_Shortage_Amount")
				m_Excess_Shortage_Amount = Value
				Me.DirtyFields("Excess_Shortage_Amount") = "Excess_Shortage_Amount"
				Me.AssignmentParams("@param_Excess_Shortage_Amount") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' Like the other amounts, this value is only recorded for the update parameters; no total is
	''' recomputed here.
	''' </summary>
	Public Property OtherCredits() As Double
		Get
			If Not Me.IsAffected Then Return m_OtherCredits
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Double)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_OtherCredits") Then Throw New ExpressionFoundException("OtherCredits")
				m_OtherCredits = Value
				Me.DirtyFields("OtherCredits") = "OtherCredits"
				Me.AssignmentParams("@param_OtherCredits") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property BillDate() As Date
		Get
			If Not Me.IsAffected Then Return m_BillDate
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Date)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_BillDate") Then Throw New ExpressionFoundException("BillDate")
				m_BillDate = Value
				Me.DirtyFields("BillDate") = "BillDate"
				Me.AssignmentParams("@param_BillDate") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' CustomerCode and BilledCustomerCode are separate columns with separate dirty entries, and
	''' setting one never copies to the other.
	''' </summary>
	Public Property CustomerCode() As Integer
		Get
			If Not Me.IsAffected Then Return m_CustomerCode
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
				m_CustomerCode = Value
				Me.DirtyFields("CustomerCode") = "CustomerCode"
				Me.AssignmentParams("@param_CustomerCode") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property AreaCode() As Integer
		Get
			If Not Me.IsAffected Then Return m_AreaCode
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_AreaCode") Then Throw New ExpressionFoundException("AreaCode")
				m_AreaCode = Value
				Me.DirtyFields("AreaCode") = "AreaCode"
				Me.AssignmentParams("@param_AreaCode") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property SalesManCode() As Integer
		Get
			If Not Me.IsAffected Then Return m_SalesManCode
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SalesManCode") Then Throw New ExpressionFoundException("SalesManCode")
				m_SalesManCode = Value
				Me.DirtyFields("SalesManCode") = "SalesManCode"
				Me.AssignmentParams("@param_SalesManCode") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' CollectionSalesManCode is independent of SalesManCode above; each keeps its own field, dirty
	''' entry and parameter.
	''' </summary>
	Public Property CollectionSalesManCode() As Integer
		Get
			If Not Me.IsAffected Then Return m_CollectionSalesManCode
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_CollectionSalesManCode") Then Throw New ExpressionFoundException("CollectionSalesManCode")
				m_CollectionSalesManCode = Value
				Me.DirtyFields("CollectionSalesManCode") = "CollectionSalesManCode"
				Me.AssignmentParams("@param_CollectionSalesManCode") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' Any Byte from 0 to 255 is accepted. The setter does not limit the value to 0 and 1.
	''' </summary>
	Public Property TransportBill() As Byte
		Get
			If Not Me.IsAffected Then Return m_TransportBill
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Byte)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_TransportBill") Then Throw New ExpressionFoundException("TransportBill")
				m_TransportBill = Value
				Me.DirtyFields("TransportBill") = "TransportBill"
				Me.AssignmentParams("@param_TransportBill") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	Public Property DivisionCode() As String
		Get
			If Not Me.IsAffected Then Return m_DivisionCode
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_DivisionCode") Then Throw New ExpressionFoundException("DivisionCode")
				m_DivisionCode = Value
				Me.DirtyFields("DivisionCode") = "DivisionCode"
				Me.AssignmentParams("@param_DivisionCode") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
	''' <summary>
	''' This is the last of the mapped columns. A new column needs a field, a property with matching
	''' literals, and a line in SetFieldValuesToFieldMembers.
	''' </summary>
	Public Property BilledCustomerCode() As Integer
		Get
			If Not Me.IsAffected Then Return m_BilledCustomerCode
			Throw New NoCurrentCPaymentAdjustmentException()
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_BilledCustomerCode") Then Throw New ExpressionFoundException("BilledCustomerCode")
				m_BilledCustomerCode = Value
				Me.DirtyFields("BilledCustomerCode") = "BilledCustomerCode"
				Me.AssignmentParams("@param_BilledCustomerCode") = Value
			Else
				Throw New NoCurrentCPaymentAdjustmentException()
			End If
		End Set
	End Property
#End Region

	''' <summary>
	''' Builds the wrapper from the given connection and optional transaction. Table is assigned
	''' only after MyBase.New returns, so any code that runs inside the base constructor sees Table
	''' before it is set here.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "CPaymentAdjustment"
	End Sub
	''' <summary>
	''' Passes the condition and lock flag to GenericWrapper unchanged. As in the other constructor,
	''' Table is set only after the base call finishes. Both constructors are Protected, so only
	''' derived classes can create instances.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "CPaymentAdjustment"
	End Sub

#Region "Convenience Methods"
	''' <summary>
	''' Copies the current row of Reader into the backing fields directly, not through the
	''' properties. Loading therefore marks nothing in DirtyFields or AssignmentParams and skips the
	''' IsAffected and ExpressionParams checks. The caller must already have positioned Reader on a
	''' row, and Overridable lets a derived class read further columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' Each column is found by name with GetOrdinal, so column order in the result does not
			' matter. A missing column name throws and stops the load partway, and fields assigned
			' before that point keep their new values.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Receipt_Adjustment_No")) Then Me.m_Receipt_Adjustment_No = CType(Reader.GetValue(Reader.GetOrdinal("Receipt_Adjustment_No")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptSno")) Then Me.m_ReceiptSno = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptSno")), Integer)
			' CType from the boxed reader value to Byte throws OverflowException for values
			' outside 0 to 255 and InvalidCastException for values that cannot be converted.
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransId")) Then Me.m_SeriesTransId = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransId")), Byte)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then Me.m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then Me.m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")), String)
			' A DBNull here leaves the previous m_ReceiptDate in place. On an instance that is
			' loaded a second time, that is the earlier row's date, not Date.MinValue.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReceiptDate")) Then Me.m_ReceiptDate = CType(Reader.GetValue(Reader.GetOrdinal("ReceiptDate")), Date)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustmentTime")) Then Me.m_AdjustmentTime = CType(Reader.GetValue(Reader.GetOrdinal("AdjustmentTime")), Date)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RefNo")) Then Me.m_RefNo = CType(Reader.GetValue(Reader.GetOrdinal("RefNo")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RefTransId")) Then Me.m_RefTransId = CType(Reader.GetValue(Reader.GetOrdinal("RefTransId")), Byte)
			If Not Reader.IsDBNull(Reader.GetOrdinal("RefSeriesName")) Then Me.m_RefSeriesName = CType(Reader.GetValue(Reader.GetOrdinal("RefSeriesName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_No")) Then Me.m_Bill_Receipt_No = CType(Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_No")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Receipt_Date")) Then Me.m_Bill_Receipt_Date = CType(Reader.GetValue(Reader.GetOrdinal("Bill_Receipt_Date")), Date)
			' A Decimal column value is converted by CType to the nearest Double, so an amount
			' such as 12.345 may not round-trip exactly.
			If Not Reader.IsDBNull(Reader.GetOrdinal("Bill_Actual_Amount")) Then Me.m_Bill_Actual_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Bill_Actual_Amount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AdjustedAmount")) Then Me.m_AdjustedAmount = CType(Reader.GetValue(Reader.GetOrdinal("AdjustedAmount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountPercent")) Then Me.m_DiscountPercent = CType(Reader.GetValue(Reader.GetOrdinal("DiscountPercent")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DiscountAmount")) Then Me.m_DiscountAmount = CType(Reader.GetValue(Reader.GetOrdinal("DiscountAmount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("Excess_Shortage_Amount")) Then Me.m_Excess_Shortage_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Excess_Shortage_Amount")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("OtherCredits")) Then Me.m_OtherCredits = CType(Reader.GetValue(Reader.GetOrdinal("OtherCredits")), Double)
			If Not Reader.IsDBNull(Reader.GetOrdinal("BillDate")) Then Me.m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), Date)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then Me.m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("AreaCode")) Then Me.m_AreaCode = CType(Reader.GetValue(Reader.GetOrdinal("AreaCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SalesManCode")) Then Me.m_SalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("SalesManCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("CollectionSalesManCode")) Then Me.m_CollectionSalesManCode = CType(Reader.GetValue(Reader.GetOrdinal("CollectionSalesManCode")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransportBill")) Then Me.m_TransportBill = CType(Reader.GetValue(Reader.GetOrdinal("TransportBill")), Byte)
			If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("BilledCustomerCode")) Then Me.m_BilledCustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("BilledCustomerCode")), Integer)
		Catch ex As System.Exception
			' Passes the same exception object on to the caller. Nothing is rolled back, so
			' columns read before the failure stay assigned.
			Throw ex
		End Try
	End Sub
#End Region

End Class
