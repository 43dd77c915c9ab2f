' Maps one row of the SeriesSettings table and one row of the SeriesSetting4Division table onto
' typed, abstract entity classes built on GenericWrapper. Each property reads its private backing
' field. When a property is set, it also records the column name in DirtyFields and the new value
' in AssignmentParams under "@param_" plus the column name; both collections are inherited and
' shared by all properties of an instance. Each getter and setter refuses to run while IsAffected
' is true, and a setter also refuses a column that is already present in ExpressionParams.
' SetFieldValuesToFieldMembers fills the backing fields from a data reader, skipping NULL columns,
' and closes the reader before rethrowing any failure. Option Strict and Option Explicit are
' switched on only when the build configuration is not Debug.
#If _CONFIG <> "Debug" Then
Option Strict On
Option Explicit On
#End If

Imports System
Imports System.Data
Imports System.Diagnostics
Imports System.Collections.Comparer
Imports Fennoren

''' <summary>
''' Abstract, so it is used only through a derived class whose constructors reach the protected ones
''' below, which fix Table to "SeriesSettings". The column names used as keys by the properties and
''' by the reader must match that table's columns exactly, because the reader looks them up by name.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSeriesSetting
	Inherits GenericWrapper

	''' <summary>
	''' Each backing field holds the last value either loaded from a reader or assigned through a
	''' setter. Before either happens it keeps the .NET default: 0 for Integer, False for Boolean,
	''' Nothing for String and 0.0 for Double.
	''' </summary>
	Dim m_TransID as Integer
	''' <summary>
	''' Each property in this class follows this shape. The getter throws
	''' NoCurrentSeriesSettingException while IsAffected is true, so no value can be read in that
	''' state. The setter checks IsAffected first and then the expression key, and only when both
	''' pass does it update the field, DirtyFields and AssignmentParams, in that order.
	''' </summary>
	Public Property TransID() as Integer
		Get
			If Not IsAffected Then
				Return m_TransID
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				' A column already bound to an expression in ExpressionParams cannot also receive
				' a literal value, and the exception names the property. The key tested here is
				' the same string written to AssignmentParams two lines below, so the two must be
				' changed together.
				If (ExpressionParams.ContainsKey("@param_TransID")) Then
					Throw New ExpressionFoundException("TransID")
				Else
					m_TransID = Value
					' Key and value are both the column name. The same spelling is passed to
					' GetOrdinal in SetFieldValuesToFieldMembers, so a rename has to touch all
					' three places.
					DirtyFields.Item("TransID") = "TransID"
					' For example, setting TransID to 5 records "TransID" under the key "TransID"
					' in DirtyFields, and 5 under "@param_TransID" in AssignmentParams.
					AssignmentParams.Item("@param_TransID") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_SeriesName as String
	''' <summary>
	''' SeriesName is the only String column in this class. Its backing field stays Nothing until a
	''' non-NULL value is loaded or assigned, and the setter accepts Nothing without any check.
	''' </summary>
	Public Property SeriesName() as String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_SeriesName")) Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields.Item("SeriesName") = "SeriesName"
					AssignmentParams.Item("@param_SeriesName") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	''' <summary>
	''' isCashAllowed and the Boolean flags after it share one pattern. A NULL column leaves a
	''' freshly built instance holding False, so False can mean either a stored False or a stored
	''' NULL.
	''' </summary>
	Dim m_isCashAllowed as Boolean
	Public Property isCashAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isCashAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isCashAllowed")) Then
					Throw New ExpressionFoundException("isCashAllowed")
				Else
					m_isCashAllowed = Value
					DirtyFields.Item("isCashAllowed") = "isCashAllowed"
					AssignmentParams.Item("@param_isCashAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_isCreditAllowed as Boolean
	Public Property isCreditAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isCreditAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isCreditAllowed")) Then
					Throw New ExpressionFoundException("isCreditAllowed")
				Else
					m_isCreditAllowed = Value
					DirtyFields.Item("isCreditAllowed") = "isCreditAllowed"
					AssignmentParams.Item("@param_isCreditAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_isCreditCardAllowed as Boolean
	Public Property isCreditCardAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isCreditCardAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isCreditCardAllowed")) Then
					Throw New ExpressionFoundException("isCreditCardAllowed")
				Else
					m_isCreditCardAllowed = Value
					DirtyFields.Item("isCreditCardAllowed") = "isCreditCardAllowed"
					AssignmentParams.Item("@param_isCreditCardAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_isCouponAllowed as Boolean
	Public Property isCouponAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isCouponAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isCouponAllowed")) Then
					Throw New ExpressionFoundException("isCouponAllowed")
				Else
					m_isCouponAllowed = Value
					DirtyFields.Item("isCouponAllowed") = "isCouponAllowed"
					AssignmentParams.Item("@param_isCouponAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_isPrintAllowed as Boolean
	Public Property isPrintAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isPrintAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isPrintAllowed")) Then
					Throw New ExpressionFoundException("isPrintAllowed")
				Else
					m_isPrintAllowed = Value
					DirtyFields.Item("isPrintAllowed") = "isPrintAllowed"
					AssignmentParams.Item("@param_isPrintAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_isDiscountAllowed as Boolean
	Public Property isDiscountAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isDiscountAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isDiscountAllowed")) Then
					Throw New ExpressionFoundException("isDiscountAllowed")
				Else
					m_isDiscountAllowed = Value
					DirtyFields.Item("isDiscountAllowed") = "isDiscountAllowed"
					AssignmentParams.Item("@param_isDiscountAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_IncludeInReports as Boolean
	Public Property IncludeInReports() as Boolean
		Get
			If Not IsAffected Then
				Return m_IncludeInReports
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_IncludeInReports")) Then
					Throw New ExpressionFoundException("IncludeInReports")
				Else
					m_IncludeInReports = Value
					DirtyFields.Item("IncludeInReports") = "IncludeInReports"
					AssignmentParams.Item("@param_IncludeInReports") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_isChequeAllowed as Boolean
	Public Property isChequeAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isChequeAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isChequeAllowed")) Then
					Throw New ExpressionFoundException("isChequeAllowed")
				Else
					m_isChequeAllowed = Value
					DirtyFields.Item("isChequeAllowed") = "isChequeAllowed"
					AssignmentParams.Item("@param_isChequeAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_IsPaymentDetail as Boolean
	Public Property IsPaymentDetail() as Boolean
		Get
			If Not IsAffected Then
				Return m_IsPaymentDetail
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_IsPaymentDetail")) Then
					Throw New ExpressionFoundException("IsPaymentDetail")
				Else
					m_IsPaymentDetail = Value
					DirtyFields.Item("IsPaymentDetail") = "IsPaymentDetail"
					AssignmentParams.Item("@param_IsPaymentDetail") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_AllowTallyLink as Boolean
	Public Property AllowTallyLink() as Boolean
		Get
			If Not IsAffected Then
				Return m_AllowTallyLink
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_AllowTallyLink")) Then
					Throw New ExpressionFoundException("AllowTallyLink")
				Else
					m_AllowTallyLink = Value
					DirtyFields.Item("AllowTallyLink") = "AllowTallyLink"
					AssignmentParams.Item("@param_AllowTallyLink") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_IsGiftVoucherAllowed as Boolean
	Public Property IsGiftVoucherAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_IsGiftVoucherAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_IsGiftVoucherAllowed")) Then
					Throw New ExpressionFoundException("IsGiftVoucherAllowed")
				Else
					m_IsGiftVoucherAllowed = Value
					DirtyFields.Item("IsGiftVoucherAllowed") = "IsGiftVoucherAllowed"
					AssignmentParams.Item("@param_IsGiftVoucherAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_IsCCNAllowed as Boolean
	Public Property IsCCNAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_IsCCNAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_IsCCNAllowed")) Then
					Throw New ExpressionFoundException("IsCCNAllowed")
				Else
					m_IsCCNAllowed = Value
					DirtyFields.Item("IsCCNAllowed") = "IsCCNAllowed"
					AssignmentParams.Item("@param_IsCCNAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_ResetBillNoAtDayEnd as Boolean
	Public Property ResetBillNoAtDayEnd() as Boolean
		Get
			If Not IsAffected Then
				Return m_ResetBillNoAtDayEnd
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_ResetBillNoAtDayEnd")) Then
					Throw New ExpressionFoundException("ResetBillNoAtDayEnd")
				Else
					m_ResetBillNoAtDayEnd = Value
					DirtyFields.Item("ResetBillNoAtDayEnd") = "ResetBillNoAtDayEnd"
					AssignmentParams.Item("@param_ResetBillNoAtDayEnd") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	''' <summary>
	''' RoundingMethod is an Integer code that is not interpreted here. The setter has no range
	''' check, so any value, including a negative one, is stored and recorded as given.
	''' </summary>
	Dim m_RoundingMethod as Integer
	Public Property RoundingMethod() as Integer
		Get
			If Not IsAffected Then
				Return m_RoundingMethod
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_RoundingMethod")) Then
					Throw New ExpressionFoundException("RoundingMethod")
				Else
					m_RoundingMethod = Value
					DirtyFields.Item("RoundingMethod") = "RoundingMethod"
					AssignmentParams.Item("@param_RoundingMethod") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	''' <summary>
	''' RoundTo is stored as a Double exactly as assigned; zero and negative values are not rejected
	''' by the setter.
	''' </summary>
	Dim m_RoundTo as Double
	Public Property RoundTo() as Double
		Get
			If Not IsAffected Then
				Return m_RoundTo
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_RoundTo")) Then
					Throw New ExpressionFoundException("RoundTo")
				Else
					m_RoundTo = Value
					DirtyFields.Item("RoundTo") = "RoundTo"
					AssignmentParams.Item("@param_RoundTo") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_IsPointsAllowed as Boolean
	Public Property IsPointsAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_IsPointsAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_IsPointsAllowed")) Then
					Throw New ExpressionFoundException("IsPointsAllowed")
				Else
					m_IsPointsAllowed = Value
					DirtyFields.Item("IsPointsAllowed") = "IsPointsAllowed"
					AssignmentParams.Item("@param_IsPointsAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_isGiftCardAllowed as Boolean
	Public Property isGiftCardAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isGiftCardAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isGiftCardAllowed")) Then
					Throw New ExpressionFoundException("isGiftCardAllowed")
				Else
					m_isGiftCardAllowed = Value
					DirtyFields.Item("isGiftCardAllowed") = "isGiftCardAllowed"
					AssignmentParams.Item("@param_isGiftCardAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_AllowFALink as Boolean
	Public Property AllowFALink() as Boolean
		Get
			If Not IsAffected Then
				Return m_AllowFALink
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_AllowFALink")) Then
					Throw New ExpressionFoundException("AllowFALink")
				Else
					m_AllowFALink = Value
					DirtyFields.Item("AllowFALink") = "AllowFALink"
					AssignmentParams.Item("@param_AllowFALink") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_isAuthenticationAllowed as Boolean
	Public Property isAuthenticationAllowed() as Boolean
		Get
			If Not IsAffected Then
				Return m_isAuthenticationAllowed
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isAuthenticationAllowed")) Then
					Throw New ExpressionFoundException("isAuthenticationAllowed")
				Else
					m_isAuthenticationAllowed = Value
					DirtyFields.Item("isAuthenticationAllowed") = "isAuthenticationAllowed"
					AssignmentParams.Item("@param_isAuthenticationAllowed") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_IsCustomerCompulsory as Boolean
	Public Property IsCustomerCompulsory() as Boolean
		Get
			If Not IsAffected Then
				Return m_IsCustomerCompulsory
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_IsCustomerCompulsory")) Then
					Throw New ExpressionFoundException("IsCustomerCompulsory")
				Else
					m_IsCustomerCompulsory = Value
					DirtyFields.Item("IsCustomerCompulsory") = "IsCustomerCompulsory"
					AssignmentParams.Item("@param_IsCustomerCompulsory") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	Dim m_IsCompanyCompulsory as Boolean
	Public Property IsCompanyCompulsory() as Boolean
		Get
			If Not IsAffected Then
				Return m_IsCompanyCompulsory
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_IsCompanyCompulsory")) Then
					Throw New ExpressionFoundException("IsCompanyCompulsory")
				Else
					m_IsCompanyCompulsory = Value
					DirtyFields.Item("IsCompanyCompulsory") = "IsCompanyCompulsory"
					AssignmentParams.Item("@param_IsCompanyCompulsory") = value
				End If
			Else
				Throw New NoCurrentSeriesSettingException
			End If
		End Set
	End Property

	''' <summary>
	''' Used when no row condition is passed. Table is assigned only after MyBase.New returns, so
	''' anything done inside the base constructor runs before Table holds "SeriesSettings".
	''' </summary>
	Protected Sub New(Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "SeriesSettings"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are forwarded unchanged. When they are omitted,
	''' Transaction is Nothing and IsLockRequired is False; Table is again set only after the base
	''' constructor finishes.
	''' </summary>
	Protected Sub New(Condition As String, Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "SeriesSettings"
	End Sub

	''' <summary>
	''' Overridable, so a derived class can read further columns. Values are copied straight into
	''' the backing fields, bypassing the setters, so loaded values are not added to DirtyFields or
	''' AssignmentParams, and the IsAffected and ExpressionParams checks do not apply. Every column
	''' named here must exist in the reader's result, even if the caller needs only some of them.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' Each column is looked up by name twice, once for the NULL test and once for the
			' value. A NULL keeps the field's current value rather than resetting it: reading a
			' row whose SeriesName is NULL into an instance already holding "A" leaves "A".
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransID")) Then
				Me.m_TransID = CType(Reader.GetValue(Reader.GetOrdinal("TransID")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				' CType converts the column value to String, so a non-text column type is
				' converted rather than rejected.
				Me.m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isCashAllowed")) Then
				' Boolean columns pass through CType, so a numeric column also works: any nonzero
				' number becomes True and 0 becomes False.
				Me.m_isCashAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isCashAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isCreditAllowed")) Then
				Me.m_isCreditAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isCreditAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isCreditCardAllowed")) Then
				Me.m_isCreditCardAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isCreditCardAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isCouponAllowed")) Then
				Me.m_isCouponAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isCouponAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isPrintAllowed")) Then
				Me.m_isPrintAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isPrintAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isDiscountAllowed")) Then
				Me.m_isDiscountAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isDiscountAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IncludeInReports")) Then
				Me.m_IncludeInReports = CType(Reader.GetValue(Reader.GetOrdinal("IncludeInReports")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isChequeAllowed")) Then
				Me.m_isChequeAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isChequeAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsPaymentDetail")) Then
				Me.m_IsPaymentDetail = CType(Reader.GetValue(Reader.GetOrdinal("IsPaymentDetail")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllowTallyLink")) Then
				Me.m_AllowTallyLink = CType(Reader.GetValue(Reader.GetOrdinal("AllowTallyLink")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsGiftVoucherAllowed")) Then
				Me.m_IsGiftVoucherAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsGiftVoucherAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsCCNAllowed")) Then
				Me.m_IsCCNAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsCCNAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("ResetBillNoAtDayEnd")) Then
				Me.m_ResetBillNoAtDayEnd = CType(Reader.GetValue(Reader.GetOrdinal("ResetBillNoAtDayEnd")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RoundingMethod")) Then
				' RoundingMethod is converted to Integer. A stored 2.5 would become 2 because VB
				' rounds halves to even, while a value beyond Integer range or a non-numeric
				' string raises an exception that the general handler below rethrows after closing
				' the reader.
				Me.m_RoundingMethod = CType(Reader.GetValue(Reader.GetOrdinal("RoundingMethod")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("RoundTo")) Then
				' A decimal column value such as 0.05 becomes the nearest Double, which need not
				' equal 0.05 exactly.
				Me.m_RoundTo = CType(Reader.GetValue(Reader.GetOrdinal("RoundTo")), Double)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsPointsAllowed")) Then
				Me.m_IsPointsAllowed = CType(Reader.GetValue(Reader.GetOrdinal("IsPointsAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isGiftCardAllowed")) Then
				Me.m_isGiftCardAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isGiftCardAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("AllowFALink")) Then
				Me.m_AllowFALink = CType(Reader.GetValue(Reader.GetOrdinal("AllowFALink")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isAuthenticationAllowed")) Then
				Me.m_isAuthenticationAllowed = CType(Reader.GetValue(Reader.GetOrdinal("isAuthenticationAllowed")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsCustomerCompulsory")) Then
				Me.m_IsCustomerCompulsory = CType(Reader.GetValue(Reader.GetOrdinal("IsCustomerCompulsory")), Boolean)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("IsCompanyCompulsory")) Then
				' This is the last column read. Adding a column to the class means adding a field,
				' a property and a matching block here, or the new field is never loaded.
				Me.m_IsCompanyCompulsory = CType(Reader.GetValue(Reader.GetOrdinal("IsCompanyCompulsory")), Boolean)
			End If

		Catch IOFEx As IndexOutOfRangeException
			' GetOrdinal raises IndexOutOfRangeException when a name is not a column of the
			' result, so this branch reports a schema mismatch. The reader is closed first, and
			' the new message places the original exception's message between "The Field" and
			' "does not exist in table", followed by Table.
			Reader.Close()
			Throw New ApplicationException("The Field " & IOFEx.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			' Any other failure, such as a failed CType conversion, also closes the reader before
			' the exception propagates, so after an exception from this method the caller cannot
			' continue reading.
			Reader.Close
			Throw ex
		End Try
	End Sub
	End Class

''' <summary>
''' Uses the same pattern for Table "SeriesSetting4Division", with four columns and its own
''' NoCurrentSeriesSetting4DivisionException. It does not inherit from GenericSeriesSetting, so its
''' SeriesName property and backing field are separate from the one above.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericSeriesSetting4Division
	Inherits GenericWrapper

	Dim m_DivisionCode as String
	Public Property DivisionCode() as String
		Get
			If Not IsAffected Then
				Return m_DivisionCode
			Else
				Throw New NoCurrentSeriesSetting4DivisionException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_DivisionCode")) Then
					Throw New ExpressionFoundException("DivisionCode")
				Else
					m_DivisionCode = Value
					DirtyFields.Item("DivisionCode") = "DivisionCode"
					AssignmentParams.Item("@param_DivisionCode") = value
				End If
			Else
				Throw New NoCurrentSeriesSetting4DivisionException
			End If
		End Set
	End Property

	Dim m_TransId as Integer
	Public Property TransId() as Integer
		Get
			If Not IsAffected Then
				Return m_TransId
			Else
				Throw New NoCurrentSeriesSetting4DivisionException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_TransId")) Then
					Throw New ExpressionFoundException("TransId")
				Else
					m_TransId = Value
					DirtyFields.Item("TransId") = "TransId"
					AssignmentParams.Item("@param_TransId") = value
				End If
			Else
				Throw New NoCurrentSeriesSetting4DivisionException
			End If
		End Set
	End Property

	Dim m_SeriesName as String
	Public Property SeriesName() as String
		Get
			If Not IsAffected Then
				Return m_SeriesName
			Else
				Throw New NoCurrentSeriesSetting4DivisionException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_SeriesName")) Then
					Throw New ExpressionFoundException("SeriesName")
				Else
					m_SeriesName = Value
					DirtyFields.Item("SeriesName") = "SeriesName"
					AssignmentParams.Item("@param_SeriesName") = value
				End If
			Else
				Throw New NoCurrentSeriesSetting4DivisionException
			End If
		End Set
	End Property

	''' <summary>
	''' isActive is the only Boolean in this class. A NULL in the database leaves it False on a new
	''' instance.
	''' </summary>
	Dim m_isActive as Boolean
	Public Property isActive() as Boolean
		Get
			If Not IsAffected Then
				Return m_isActive
			Else
				Throw New NoCurrentSeriesSetting4DivisionException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If Not IsAffected Then
				If (ExpressionParams.ContainsKey("@param_isActive")) Then
					Throw New ExpressionFoundException("isActive")
				Else
					m_isActive = Value
					DirtyFields.Item("isActive") = "isActive"
					AssignmentParams.Item("@param_isActive") = value
				End If
			Else
				Throw New NoCurrentSeriesSetting4DivisionException
			End If
		End Set
	End Property

	''' <summary>
	''' Construction order matches the other class: the base constructor runs first, and only then
	''' is Table set to "SeriesSetting4Division".
	''' </summary>
	Protected Sub New(Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "SeriesSetting4Division"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are forwarded unchanged; when omitted, Transaction
	''' defaults to Nothing and IsLockRequired to False.
	''' </summary>
	Protected Sub New(Condition As String, Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "SeriesSetting4Division"
	End Sub

	''' <summary>
	''' Reads the four columns by name. The reader's result must contain all four, or the
	''' IndexOutOfRangeException branch fires and the reader is closed.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionCode")) Then
				Me.m_DivisionCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionCode")), String)
			End If
			' TransId goes through CType to Integer, so a 64-bit value beyond Integer range raises
			' OverflowException, which the general branch below handles.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransId")) Then
				Me.m_TransId = CType(Reader.GetValue(Reader.GetOrdinal("TransId")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesName")) Then
				Me.m_SeriesName = CType(Reader.GetValue(Reader.GetOrdinal("SeriesName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
				Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
			End If

		Catch IOFEx As IndexOutOfRangeException
			' Reports the same schema mismatch as in GenericSeriesSetting, naming
			' "SeriesSetting4Division" through Table, after closing the reader.
			Reader.Close()
			Throw New ApplicationException("The Field " & IOFEx.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			' Other failures also close the reader before the exception propagates to the caller.
			Reader.Close
			Throw ex
		End Try
	End Sub
	End Class
