' Two abstract wrappers each map one database table onto private fields: one holds supplier
' advance cheques and the other holds AIOCD distributor records. Each constructor passes its
' arguments to Fennoren.GenericWrapper and then sets Table to the table's name. Rows come in
' through SetFieldValuesToFieldMembers, which copies each non-null column of an IDataReader into
' its field. Each property setter updates the field and records the column in the inherited
' DirtyFields and AssignmentParams dictionaries. Both accessors of every property first check the
' inherited IsAffected flag and throw the class's own NoCurrent exception when it is True.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports Fennoren
#Region " Class GenericAdvanceChequeInfo4Supplier "
''' <summary>
''' MustInherit, so only a derived class can be created; it carries the twelve columns of one
''' AdvanceChequeInfo4Supplier row.
''' </summary>
<Serializable()> Public MustInherit Class GenericAdvanceChequeInfo4Supplier
	Inherits Fennoren.GenericWrapper

#Region " Members "
	''' <summary>
	''' Each field mirrors the column of the same name. A fresh object holds the type default (0,
	''' Nothing, False or Date's minimum) until a non-null column value or a setter replaces it.
	''' </summary>
	Private m_Id As Integer
	Private m_SupplierCode As String
	Private m_OurBankCode As Integer
	Private m_ChequeNo As String
	Private m_ChequeDate As Date
	Private m_ChequeAmount As Double
	Private m_IssuedDate As Date
	Private m_PaymentMode As Byte
	Private m_LastModifiedDate As Date
	Private m_LastModifiedUser As String
	Private m_TransactionValidity As Boolean
	Private m_Status As Byte

#End Region

#Region " Constructors "
	''' <summary>
	''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
	''' before Table holds the table name.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "AdvanceChequeInfo4Supplier"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired are forwarded unchanged. What they select or lock
	''' is decided by the base class.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "AdvanceChequeInfo4Supplier"
	End Sub

#End Region

#Region " Populate function(s) "
	''' <summary>
	''' Looks up each column by name with GetOrdinal, so every listed column must be present in the
	''' reader's result set, or the lookup fails. Values arrive as Object and are converted
	''' implicitly to each field's type. DirtyFields and AssignmentParams are never touched here, so
	''' loaded values are not marked as changed.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			' A DBNull column is skipped rather than assigned. If Id is null, m_Id keeps its
			' earlier value (0 on a fresh object) instead of being reset.
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then
				m_Id = Reader.GetValue(Reader.GetOrdinal("Id"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode"))) Then
				m_SupplierCode = Reader.GetValue(Reader.GetOrdinal("SupplierCode"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("OurBankCode"))) Then
				m_OurBankCode = Reader.GetValue(Reader.GetOrdinal("OurBankCode"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ChequeNo"))) Then
				m_ChequeNo = Reader.GetValue(Reader.GetOrdinal("ChequeNo"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ChequeDate"))) Then
				m_ChequeDate = Reader.GetValue(Reader.GetOrdinal("ChequeDate"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("ChequeAmount"))) Then
				' The column value is converted to Double on assignment. For example, a stored
				' 1500.50 becomes the Double 1500.5.
				m_ChequeAmount = Reader.GetValue(Reader.GetOrdinal("ChequeAmount"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("IssuedDate"))) Then
				m_IssuedDate = Reader.GetValue(Reader.GetOrdinal("IssuedDate"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("PaymentMode"))) Then
				' Conversion into Byte only accepts 0 to 255; a stored 300 would raise an overflow
				' during this assignment.
				m_PaymentMode = Reader.GetValue(Reader.GetOrdinal("PaymentMode"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedDate"))) Then
				m_LastModifiedDate = Reader.GetValue(Reader.GetOrdinal("LastModifiedDate"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("LastModifiedUser"))) Then
				m_LastModifiedUser = Reader.GetValue(Reader.GetOrdinal("LastModifiedUser"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionValidity"))) Then
				' A numeric column converts to Boolean with any nonzero value giving True. For
				' example, 1 gives True and 0 gives False.
				m_TransactionValidity = Reader.GetValue(Reader.GetOrdinal("TransactionValidity"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("Status"))) Then
				m_Status = Reader.GetValue(Reader.GetOrdinal("Status"))
			End If

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

#End Region

#Region " Methods and properties to access columns in the database table "
	''' <summary>
	''' All twelve properties share this shape. The getter returns the field only while IsAffected
	''' is False. The setter checks IsAffected, then ExpressionParams, and only then changes any
	''' state.
	''' </summary>
	Public Property Id() As Integer
		Get
			If (Not IsAffected) Then
				Return m_Id
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If (Not IsAffected) Then
				' A column already bound in ExpressionParams under the key "@param_" plus the
				' column name cannot also take a plain value. Setting it raises
				' ExpressionFoundException with the column name, before the field changes.
				If (ExpressionParams.ContainsKey("@param_Id")) Then
					Throw New ExpressionFoundException("Id")
				Else
					m_Id = Value
					' DirtyFields is keyed and valued by the column name, so repeated sets keep a
					' single entry per column.
					DirtyFields("Id") = "Id"
					' AssignmentParams uses the same "@param_" key that the ExpressionParams check
					' reads. Later sets overwrite earlier ones: setting Id to 5 and then 7 leaves
					' one entry holding 7.
					AssignmentParams("@param_Id") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	''' <summary>
	''' Nothing is accepted and stored like any other value, and is then recorded in
	''' AssignmentParams.
	''' </summary>
	Public Property SupplierCode() As String
		Get
			If (Not IsAffected) Then
				Return m_SupplierCode
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_SupplierCode")) Then
					Throw New ExpressionFoundException("SupplierCode")
				Else
					m_SupplierCode = Value
					DirtyFields("SupplierCode") = "SupplierCode"
					AssignmentParams("@param_SupplierCode") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	Public Property OurBankCode() As Integer
		Get
			If (Not IsAffected) Then
				Return m_OurBankCode
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_OurBankCode")) Then
					Throw New ExpressionFoundException("OurBankCode")
				Else
					m_OurBankCode = Value
					DirtyFields("OurBankCode") = "OurBankCode"
					AssignmentParams("@param_OurBankCode") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	''' <summary>
	''' String column. The setter itself imposes no length or format check.
	''' </summary>
	Public Property ChequeNo() As String
		Get
			If (Not IsAffected) Then
				Return m_ChequeNo
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_ChequeNo")) Then
					Throw New ExpressionFoundException("ChequeNo")
				Else
					m_ChequeNo = Value
					DirtyFields("ChequeNo") = "ChequeNo"
					AssignmentParams("@param_ChequeNo") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	Public Property ChequeDate() As Date
		Get
			If (Not IsAffected) Then
				Return m_ChequeDate
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Date)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_ChequeDate")) Then
					Throw New ExpressionFoundException("ChequeDate")
				Else
					m_ChequeDate = Value
					DirtyFields("ChequeDate") = "ChequeDate"
					AssignmentParams("@param_ChequeDate") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	Public Property ChequeAmount() As Double
		Get
			If (Not IsAffected) Then
				Return m_ChequeAmount
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Double)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_ChequeAmount")) Then
					Throw New ExpressionFoundException("ChequeAmount")
				Else
					m_ChequeAmount = Value
					DirtyFields("ChequeAmount") = "ChequeAmount"
					AssignmentParams("@param_ChequeAmount") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	Public Property IssuedDate() As Date
		Get
			If (Not IsAffected) Then
				Return m_IssuedDate
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Date)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_IssuedDate")) Then
					Throw New ExpressionFoundException("IssuedDate")
				Else
					m_IssuedDate = Value
					DirtyFields("IssuedDate") = "IssuedDate"
					AssignmentParams("@param_IssuedDate") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	''' <summary>
	''' The Byte type limits callers to 0 through 255.
	''' </summary>
	Public Property PaymentMode() As Byte
		Get
			If (Not IsAffected) Then
				Return m_PaymentMode
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_PaymentMode")) Then
					Throw New ExpressionFoundException("PaymentMode")
				Else
					m_PaymentMode = Value
					DirtyFields("PaymentMode") = "PaymentMode"
					AssignmentParams("@param_PaymentMode") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	''' <summary>
	''' Setting this property is tracked exactly like any other column. The setter does not refresh
	''' it automatically when other properties change.
	''' </summary>
	Public Property LastModifiedDate() As Date
		Get
			If (Not IsAffected) Then
				Return m_LastModifiedDate
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Date)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_LastModifiedDate")) Then
					Throw New ExpressionFoundException("LastModifiedDate")
				Else
					m_LastModifiedDate = Value
					DirtyFields("LastModifiedDate") = "LastModifiedDate"
					AssignmentParams("@param_LastModifiedDate") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	Public Property LastModifiedUser() As String
		Get
			If (Not IsAffected) Then
				Return m_LastModifiedUser
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_LastModifiedUser")) Then
					Throw New ExpressionFoundException("LastModifiedUser")
				Else
					m_LastModifiedUser = Value
					DirtyFields("LastModifiedUser") = "LastModifiedUser"
					AssignmentParams("@param_LastModifiedUser") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	''' <summary>
	''' Stored as Boolean here; how the provider writes it to the column is left to the base class.
	''' </summary>
	Public Property TransactionValidity() As Boolean
		Get
			If (Not IsAffected) Then
				Return m_TransactionValidity
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Boolean)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_TransactionValidity")) Then
					Throw New ExpressionFoundException("TransactionValidity")
				Else
					m_TransactionValidity = Value
					DirtyFields("TransactionValidity") = "TransactionValidity"
					AssignmentParams("@param_TransactionValidity") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

	''' <summary>
	''' Byte, like PaymentMode, so both the reader conversion and the setter limit it to 0 through
	''' 255.
	''' </summary>
	Public Property Status() As Byte
		Get
			If (Not IsAffected) Then
				Return m_Status
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Get
		Set(ByVal Value As Byte)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_Status")) Then
					Throw New ExpressionFoundException("Status")
				Else
					m_Status = Value
					DirtyFields("Status") = "Status"
					AssignmentParams("@param_Status") = Value
				End If
			Else
				Throw New NoCurrentAdvanceChequeInfo4SupplierException()
			End If
		End Set
	End Property

#End Region

End Class

#End Region

#Region " Class GenericAIOCDInfo "
''' <summary>
''' Same wrapper pattern for the AIOCDInfo table. Its accessors throw NoCurrentAIOCDInfoException
''' when IsAffected is True.
''' </summary>
<Serializable()> Public MustInherit Class GenericAIOCDInfo
	Inherits Fennoren.GenericWrapper

#Region " Members "
	''' <summary>
	''' Six fields mirror the six AIOCDInfo columns read below.
	''' </summary>
	Private m_AIOCDCode As String
	Private m_DistributorName As String
	Private m_DivisionList As String
	Private m_CityCode As Integer
	Private m_StateCode As Integer
	Private m_LastModificationDate As Date

#End Region

#Region " Constructors "
	''' <summary>
	''' Table is set to AIOCDInfo only after the base constructor has finished.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "AIOCDInfo"
	End Sub

	''' <summary>
	''' Forwards the condition, transaction and lock flag to the base constructor unchanged.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "AIOCDInfo"
	End Sub

#End Region

#Region " Populate function(s) "
	''' <summary>
	''' Reads all six columns by name and skips nulls, so a null column keeps the field's earlier
	''' value. Any missing column or failed conversion aborts the copy partway through.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If (Not Reader.IsDBNull(Reader.GetOrdinal("AIOCDCode"))) Then
				m_AIOCDCode = Reader.GetValue(Reader.GetOrdinal("AIOCDCode"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("DistributorName"))) Then
				m_DistributorName = Reader.GetValue(Reader.GetOrdinal("DistributorName"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("DivisionList"))) Then
				' DivisionList is copied as a single string, with no splitting done here.
				m_DivisionList = Reader.GetValue(Reader.GetOrdinal("DivisionList"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("CityCode"))) Then
				' CityCode and StateCode convert implicitly to Integer; a value outside Integer's
				' range fails the conversion.
				m_CityCode = Reader.GetValue(Reader.GetOrdinal("CityCode"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("StateCode"))) Then
				m_StateCode = Reader.GetValue(Reader.GetOrdinal("StateCode"))
			End If
			If (Not Reader.IsDBNull(Reader.GetOrdinal("LastModificationDate"))) Then
				m_LastModificationDate = Reader.GetValue(Reader.GetOrdinal("LastModificationDate"))
			End If

		Catch ex As Exception
			' Rethrows after any fields read before the failure have already been assigned.
			Throw ex
		End Try
	End Sub

#End Region

#Region " Methods and properties to access columns in the database table "
	''' <summary>
	''' Follows the same order as the first class: check IsAffected, then reject a column bound in
	''' ExpressionParams, then store and record the value.
	''' </summary>
	Public Property AIOCDCode() As String
		Get
			If (Not IsAffected) Then
				Return m_AIOCDCode
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_AIOCDCode")) Then
					Throw New ExpressionFoundException("AIOCDCode")
				Else
					m_AIOCDCode = Value
					DirtyFields("AIOCDCode") = "AIOCDCode"
					' Key "@param_AIOCDCode" must match the form used in the ExpressionParams
					' check above, or a bound expression would not block this assignment.
					AssignmentParams("@param_AIOCDCode") = Value
				End If
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Set
	End Property

	Public Property DistributorName() As String
		Get
			If (Not IsAffected) Then
				Return m_DistributorName
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_DistributorName")) Then
					Throw New ExpressionFoundException("DistributorName")
				Else
					m_DistributorName = Value
					DirtyFields("DistributorName") = "DistributorName"
					AssignmentParams("@param_DistributorName") = Value
				End If
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Set
	End Property

	''' <summary>
	''' Any string, including Nothing, is stored and recorded as an assignment.
	''' </summary>
	Public Property DivisionList() As String
		Get
			If (Not IsAffected) Then
				Return m_DivisionList
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Get
		Set(ByVal Value As String)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_DivisionList")) Then
					Throw New ExpressionFoundException("DivisionList")
				Else
					m_DivisionList = Value
					DirtyFields("DivisionList") = "DivisionList"
					AssignmentParams("@param_DivisionList") = Value
				End If
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Set
	End Property

	Public Property CityCode() As Integer
		Get
			If (Not IsAffected) Then
				Return m_CityCode
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_CityCode")) Then
					Throw New ExpressionFoundException("CityCode")
				Else
					m_CityCode = Value
					DirtyFields("CityCode") = "CityCode"
					AssignmentParams("@param_CityCode") = Value
				End If
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Set
	End Property

	Public Property StateCode() As Integer
		Get
			If (Not IsAffected) Then
				Return m_StateCode
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Get
		Set(ByVal Value As Integer)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_StateCode")) Then
					Throw New ExpressionFoundException("StateCode")
				Else
					m_StateCode = Value
					DirtyFields("StateCode") = "StateCode"
					AssignmentParams("@param_StateCode") = Value
				End If
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Set
	End Property

	''' <summary>
	''' This table's column is named LastModificationDate, unlike LastModifiedDate in the cheque
	''' table. Code copied between the two classes must keep the matching column names and parameter
	''' keys.
	''' </summary>
	Public Property LastModificationDate() As Date
		Get
			If (Not IsAffected) Then
				Return m_LastModificationDate
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Get
		Set(ByVal Value As Date)
			If (Not IsAffected) Then
				If (ExpressionParams.ContainsKey("@param_LastModificationDate")) Then
					Throw New ExpressionFoundException("LastModificationDate")
				Else
					m_LastModificationDate = Value
					DirtyFields("LastModificationDate") = "LastModificationDate"
					' The last value set wins. For example, two assignments leave a single
					' "@param_LastModificationDate" entry holding the second date.
					AssignmentParams("@param_LastModificationDate") = Value
				End If
			Else
				Throw New NoCurrentAIOCDInfoException()
			End If
		End Set
	End Property


#End Region

End Class

#End Region
