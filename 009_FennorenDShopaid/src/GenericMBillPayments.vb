' Holds one row of the MBillPayments table as private fields, filled from an IDataReader by
' SetFieldValuesToFieldMembers and exposed through one property per column. Every getter and
' setter first throws NoCurrentMBillPaymentsException while IsAffected is true. Every setter also
' throws ExpressionFoundException when ExpressionParams already holds that column's "@param_" key.
' Otherwise the setter stores the value, marks the column in DirtyFields and records the value in
' AssignmentParams under "@param_" plus the column name. Both constructors hand the connection,
' transaction and optional condition to GenericWrapper and then set Table to "MBillPayments".
Option Strict On
Option Explicit On
Imports System
Imports System.Data


''' <summary>
''' <para>The object that represents a single row of table [MBillPayments].</para>
''' </summary>
''' <remarks>Do not use this class directly, instead use MBillPayment</remarks> 
<Serializable()> _
Public MustInherit Class GenericMBillPayments
	Inherits GenericWrapper
	
#Region "Fields Declaration"
	''' <summary>
	''' Fields hold the last values loaded or set, and each starts at its type's default (0,
	''' Nothing, False or DateTime.MinValue). A field keeps its current value when the matching
	''' column is NULL, because SetFieldValuesToFieldMembers skips NULL columns rather than clearing
	''' them.
	''' </summary>
	Private m_SeriesTransID As Int32
	''' <summary>
	''' String fields stay Nothing until a non-NULL value is loaded or assigned, and the setters
	''' accept Nothing without a check.
	''' </summary>
	Private m_SeriesName As String
	Private m_TerminalNumber As Int32
	Private m_BillNumber As Int32
	''' <summary>
	''' Stays DateTime.MinValue while no bill date has been loaded or set, because a NULL column
	''' leaves it untouched.
	''' </summary>
	Private m_BillDate As DateTime
	Private m_BNumber As String
	Private m_PaymentMode As String
	Private m_ModeType As String
	Private m_ModeValue As String
	''' <summary>
	''' Amounts are held as Double, so a decimal column read by SetFieldValuesToFieldMembers is
	''' converted and may not keep its exact decimal value.
	''' </summary>
	Private m_Amount As Double
	Private m_TransactionValidity As Int32
	Private m_ReturnAdjusted As Boolean
	Private m_ModificationCount As Int32
	Private m_SaveTag As Int32
	''' <summary>
	''' Coupon_SlipNo and Card_ChequeNo are Int64, so a loaded Int32 column widens into them without
	''' loss.
	''' </summary>
	Private m_Coupon_SlipNo As Int64
	Private m_Card_ChequeNo As Int64
	''' <summary>
	''' ServicePerc and ServiceAmount are separate fields, and nothing in this class derives one
	''' from the other or from Amount.
	''' </summary>
	Private m_ServicePerc As Double
	Private m_ServiceAmount As Double
	Private m_ChequeDate As DateTime
	Private m_IsPaymentInDetail As Boolean
	''' <summary>
	''' Byte holds 0 to 255, so a larger stored value fails its conversion during loading.
	''' </summary>
	Private m_Station As Byte
	Private m_CollectingBank As Int32
#End Region

#Region "Property Declaration"
	''' <summary>
	''' <para>Gets or sets the value for the field [SeriesTransID].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property SeriesTransID As Int32
		Get
			' The same IsAffected guard opens every getter and setter in this class, so reads and
			' writes both fail with NoCurrentMBillPaymentsException while it is true. The flag is
			' read on each call, not cached.
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_SeriesTransID
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			' A column already tied to an expression in ExpressionParams cannot also take a plain
			' value. The check uses the same "@param_" key that the assignment below writes, so
			' this setter does not put a column into AssignmentParams while ExpressionParams holds
			' it.
			If ExpressionParams.ContainsKey("@param_SeriesTransID") Then Throw New ExpressionFoundException("SeriesTransID")

			' The field changes before DirtyFields and AssignmentParams are updated, so if either
			' update throws, the getter already returns the new value.
			m_SeriesTransID = value
			' DirtyFields is keyed and valued by the column name, so setting the same property
			' twice leaves a single entry.
			DirtyFields("SeriesTransID") = "SeriesTransID"
			' Keyed assignment keeps only the latest value: setting SeriesTransID to 7 and then 9
			' leaves AssignmentParams("@param_SeriesTransID") holding 9.
			AssignmentParams("@param_SeriesTransID") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [SeriesName].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property SeriesName As String
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_SeriesName
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_SeriesName") Then Throw New ExpressionFoundException("SeriesName")

			m_SeriesName = value
			DirtyFields("SeriesName") = "SeriesName"
			' A Nothing string is recorded as is in AssignmentParams, and no conversion to DBNull
			' happens here.
			AssignmentParams("@param_SeriesName") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [TerminalNumber].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property TerminalNumber As Int32
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_TerminalNumber
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_TerminalNumber") Then Throw New ExpressionFoundException("TerminalNumber")

			m_TerminalNumber = value
			DirtyFields("TerminalNumber") = "TerminalNumber"
			AssignmentParams("@param_TerminalNumber") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [BillNumber].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property BillNumber As Int32
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_BillNumber
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_BillNumber") Then Throw New ExpressionFoundException("BillNumber")

			m_BillNumber = value
			DirtyFields("BillNumber") = "BillNumber"
			AssignmentParams("@param_BillNumber") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [BillDate].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property BillDate As DateTime
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_BillDate
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_BillDate") Then Throw New ExpressionFoundException("BillDate")

			' BillDate is recorded with its full time part, and nothing here trims it to a date.
			m_BillDate = value
			DirtyFields("BillDate") = "BillDate"
			AssignmentParams("@param_BillDate") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [BNumber].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property BNumber As String
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_BNumber
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_BNumber") Then Throw New ExpressionFoundException("BNumber")

			m_BNumber = value
			DirtyFields("BNumber") = "BNumber"
			AssignmentParams("@param_BNumber") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [PaymentMode].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property PaymentMode As String
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_PaymentMode
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_PaymentMode") Then Throw New ExpressionFoundException("PaymentMode")

			m_PaymentMode = value
			DirtyFields("PaymentMode") = "PaymentMode"
			AssignmentParams("@param_PaymentMode") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [ModeType].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property ModeType As String
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_ModeType
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_ModeType") Then Throw New ExpressionFoundException("ModeType")

			m_ModeType = value
			DirtyFields("ModeType") = "ModeType"
			AssignmentParams("@param_ModeType") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [ModeValue].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property ModeValue As String
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_ModeValue
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_ModeValue") Then Throw New ExpressionFoundException("ModeValue")

			m_ModeValue = value
			DirtyFields("ModeValue") = "ModeValue"
			AssignmentParams("@param_ModeValue") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [Amount].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property Amount As Double
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_Amount
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_Amount") Then Throw New ExpressionFoundException("Amount")

			' Amount is stored without rounding or range checks, so a negative or zero amount
			' passes straight through.
			m_Amount = value
			DirtyFields("Amount") = "Amount"
			AssignmentParams("@param_Amount") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [TransactionValidity].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property TransactionValidity As Int32
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_TransactionValidity
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_TransactionValidity") Then Throw New ExpressionFoundException("TransactionValidity")

			m_TransactionValidity = value
			DirtyFields("TransactionValidity") = "TransactionValidity"
			AssignmentParams("@param_TransactionValidity") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [ReturnAdjusted].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property ReturnAdjusted As Boolean
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_ReturnAdjusted
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_ReturnAdjusted") Then Throw New ExpressionFoundException("ReturnAdjusted")

			m_ReturnAdjusted = value
			DirtyFields("ReturnAdjusted") = "ReturnAdjusted"
			AssignmentParams("@param_ReturnAdjusted") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [ModificationCount].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property ModificationCount As Int32
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_ModificationCount
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_ModificationCount") Then Throw New ExpressionFoundException("ModificationCount")

			' ModificationCount is set like any other column, and nothing in this class increments
			' it; the saved value is whatever the caller assigns.
			m_ModificationCount = value
			DirtyFields("ModificationCount") = "ModificationCount"
			AssignmentParams("@param_ModificationCount") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [SaveTag].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property SaveTag As Int32
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_SaveTag
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_SaveTag") Then Throw New ExpressionFoundException("SaveTag")

			m_SaveTag = value
			DirtyFields("SaveTag") = "SaveTag"
			AssignmentParams("@param_SaveTag") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [Coupon_SlipNo].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property Coupon_SlipNo As Int64
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_Coupon_SlipNo
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_Coupon_SlipNo") Then Throw New ExpressionFoundException("Coupon_SlipNo")

			m_Coupon_SlipNo = value
			DirtyFields("Coupon_SlipNo") = "Coupon_SlipNo"
			AssignmentParams("@param_Coupon_SlipNo") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [Card_ChequeNo].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property Card_ChequeNo As Int64
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_Card_ChequeNo
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_Card_ChequeNo") Then Throw New ExpressionFoundException("Card_ChequeNo")

			m_Card_ChequeNo = value
			DirtyFields("Card_ChequeNo") = "Card_ChequeNo"
			AssignmentParams("@param_Card_ChequeNo") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [ServicePerc].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property ServicePerc As Double
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_ServicePerc
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_ServicePerc") Then Throw New ExpressionFoundException("ServicePerc")

			m_ServicePerc = value
			DirtyFields("ServicePerc") = "ServicePerc"
			AssignmentParams("@param_ServicePerc") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [ServiceAmount].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property ServiceAmount As Double
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_ServiceAmount
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_ServiceAmount") Then Throw New ExpressionFoundException("ServiceAmount")

			m_ServiceAmount = value
			DirtyFields("ServiceAmount") = "ServiceAmount"
			AssignmentParams("@param_ServiceAmount") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [ChequeDate].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property ChequeDate As DateTime
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_ChequeDate
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_ChequeDate") Then Throw New ExpressionFoundException("ChequeDate")

			' ChequeDate is recorded whatever the payment mode, and no rule here ties it to
			' PaymentMode or ModeType.
			m_ChequeDate = value
			DirtyFields("ChequeDate") = "ChequeDate"
			AssignmentParams("@param_ChequeDate") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [IsPaymentInDetail].</para>
	''' <para><b>Table Description</b></para>
	''' <para>If payment is in detail mpecies, this flag is set.</para>
	''' </summary>
	Public Property IsPaymentInDetail As Boolean
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_IsPaymentInDetail
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_IsPaymentInDetail") Then Throw New ExpressionFoundException("IsPaymentInDetail")

			' The flag is stored as given, and no other field is read or checked when it is set.
			m_IsPaymentInDetail = value
			DirtyFields("IsPaymentInDetail") = "IsPaymentInDetail"
			AssignmentParams("@param_IsPaymentInDetail") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [Station].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property Station As Byte
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_Station
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_Station") Then Throw New ExpressionFoundException("Station")

			' With Option Strict On, a caller holding an Int32 must convert it to Byte before
			' assigning, so values outside 0 to 255 fail at that conversion rather than here.
			m_Station = value
			DirtyFields("Station") = "Station"
			AssignmentParams("@param_Station") = value
		End Set
	End Property

	''' <summary>
	''' <para>Gets or sets the value for the field [CollectingBank].</para>
	''' <para><b>Table Description</b></para>
	''' <para>null</para>
	''' </summary>
	Public Property CollectingBank As Int32
		Get
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			Return m_CollectingBank
		End Get
		Set
			If IsAffected Then Throw New NoCurrentMBillPaymentsException
			If ExpressionParams.ContainsKey("@param_CollectingBank") Then Throw New ExpressionFoundException("CollectingBank")

			m_CollectingBank = value
			DirtyFields("CollectingBank") = "CollectingBank"
			AssignmentParams("@param_CollectingBank") = value
		End Set
	End Property

#End Region

#Region "Constructors and Initializers"
	''' <summary>
	''' Table is set only after MyBase.New returns, so the GenericWrapper constructor runs before
	''' this class's table name is in place.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "MBillPayments"
	End Sub

	''' <summary>
	''' Condition and IsLockRequired pass straight to GenericWrapper, and when omitted, Transaction
	''' defaults to Nothing and IsLockRequired to False.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "MBillPayments"
	End Sub

	''' <summary>
	''' Copies the reader's current row into the fields, looking up each column by name with
	''' GetOrdinal. Column order in the query therefore does not matter, but all 22 names must be
	''' present or GetOrdinal throws. The reader must already be positioned on a row. Being
	''' Overridable, it can be extended by a subclass to load more columns.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' NULL columns are skipped rather than cleared: if SeriesTransID was 5 from an earlier
			' load and the new row holds NULL, the field still reads 5 afterwards.
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) = False Then m_SeriesTransID = CType(Reader.GetValue(Reader.GetOrdinal("SeriesTransID")), Int32)
			' GetOrdinal is called twice per column, once for the NULL test and once for the
			' value, and both calls return the same index.
			If Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) = False Then m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			If Reader.IsDBNull(Reader.GetOrdinal("TerminalNumber")) = False Then m_TerminalNumber = CType(Reader.GetValue(Reader.GetOrdinal("TerminalNumber")), Int32)
			If Reader.IsDBNull(Reader.GetOrdinal("BillNumber")) = False Then m_BillNumber = CType(Reader.GetValue(Reader.GetOrdinal("BillNumber")), Int32)
			If Reader.IsDBNull(Reader.GetOrdinal("BillDate")) = False Then m_BillDate = CType(Reader.GetValue(Reader.GetOrdinal("BillDate")), DateTime)
			If Reader.IsDBNull(Reader.GetOrdinal("BNumber")) = False Then m_BNumber = CType(Reader.GetValue(Reader.GetOrdinal("BNumber")), String)
			If Reader.IsDBNull(Reader.GetOrdinal("PaymentMode")) = False Then m_PaymentMode = CType(Reader.GetValue(Reader.GetOrdinal("PaymentMode")), String)
			If Reader.IsDBNull(Reader.GetOrdinal("ModeType")) = False Then m_ModeType = CType(Reader.GetValue(Reader.GetOrdinal("ModeType")), String)
			If Reader.IsDBNull(Reader.GetOrdinal("ModeValue")) = False Then m_ModeValue = CType(Reader.GetValue(Reader.GetOrdinal("ModeValue")), String)
			' CType from the boxed reader value converts numerically, so a decimal or integer
			' column also loads into this Double.
			If Reader.IsDBNull(Reader.GetOrdinal("Amount")) = False Then m_Amount = CType(Reader.GetValue(Reader.GetOrdinal("Amount")), Double)
			If Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity")) = False Then m_TransactionValidity = CType(Reader.GetValue(Reader.GetOrdinal("TransactionValidity")), Int32)
			' A numeric column converts to Boolean as well, with any nonzero value becoming True.
			If Reader.IsDBNull(Reader.GetOrdinal("ReturnAdjusted")) = False Then m_ReturnAdjusted = CType(Reader.GetValue(Reader.GetOrdinal("ReturnAdjusted")), Boolean)
			If Reader.IsDBNull(Reader.GetOrdinal("ModificationCount")) = False Then m_ModificationCount = CType(Reader.GetValue(Reader.GetOrdinal("ModificationCount")), Int32)
			If Reader.IsDBNull(Reader.GetOrdinal("SaveTag")) = False Then m_SaveTag = CType(Reader.GetValue(Reader.GetOrdinal("SaveTag")), Int32)
			If Reader.IsDBNull(Reader.GetOrdinal("Coupon_SlipNo")) = False Then m_Coupon_SlipNo = CType(Reader.GetValue(Reader.GetOrdinal("Coupon_SlipNo")), Int64)
			If Reader.IsDBNull(Reader.GetOrdinal("Card_ChequeNo")) = False Then m_Card_ChequeNo = CType(Reader.GetValue(Reader.GetOrdinal("Card_ChequeNo")), Int64)
			If Reader.IsDBNull(Reader.GetOrdinal("ServicePerc")) = False Then m_ServicePerc = CType(Reader.GetValue(Reader.GetOrdinal("ServicePerc")), Double)
			If Reader.IsDBNull(Reader.GetOrdinal("ServiceAmount")) = False Then m_ServiceAmount = CType(Reader.GetValue(Reader.GetOrdinal("ServiceAmount")), Double)
			' A NULL ChequeDate leaves the field at DateTime.MinValue on a fresh object, and a
			' caller cannot tell that apart from a stored minimum date.
			If Reader.IsDBNull(Reader.GetOrdinal("ChequeDate")) = False Then m_ChequeDate = CType(Reader.GetValue(Reader.GetOrdinal("ChequeDate")), DateTime)
			If Reader.IsDBNull(Reader.GetOrdinal("IsPaymentInDetail")) = False Then m_IsPaymentInDetail = CType(Reader.GetValue(Reader.GetOrdinal("IsPaymentInDetail")), Boolean)
			' CType to Byte throws an OverflowException for a stored value above 255 or below 0,
			' which ends the load partway.
			If Reader.IsDBNull(Reader.GetOrdinal("Station")) = False Then m_Station = CType(Reader.GetValue(Reader.GetOrdinal("Station")), Byte)
			If Reader.IsDBNull(Reader.GetOrdinal("CollectingBank")) = False Then m_CollectingBank = CType(Reader.GetValue(Reader.GetOrdinal("CollectingBank")), Int32)
		Catch ex As Exception
			' Any lookup or conversion failure propagates to the caller. Fields assigned from
			' earlier columns keep their new values, so after a failure the object can hold a mix
			' of old and new row data.
			Throw ex
		End Try
	End Sub

#End Region

End Class
