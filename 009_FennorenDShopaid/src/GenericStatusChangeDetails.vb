Imports Fennoren
Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Base for the StatusChangeDetails row wrapper. Unlike GenericState, it has no bulk set or get by
''' name.
''' </summary>
<System.Serializable()> Public MustInherit Class GenericStatusChangeDetails
Inherits Fennoren.GenericWrapper

#Region "Field Member && Property Declarations"

	Private m_CustomerCode As Integer
	''' <summary>
	''' Reads and writes of every column property are allowed only while IsAffected is False; once
	''' it is True, both the getter and the setter throw NoCurrentStatusChangeDetailsException
	''' instead of touching the backing field.
	''' </summary>
	Public Property CustomerCode() As Integer
		Get
			If Not IsAffected Then
				' Assigning to the property's own name inside the Get block sets the value it
				' returns, in the Visual Basic function-name style; it does not call the property
				' again.
				CustomerCode = m_CustomerCode
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As Integer)
			' The IsAffected guard comes before the expression check, so on an affected instance
			' NoCurrentStatusChangeDetailsException wins even if an expression is queued for this
			' column.
			If Not IsAffected Then
				' A column that already has an entry under its "@param_" key in ExpressionParams
				' cannot also be given a plain value. The throw happens before anything is
				' written, so a rejected set leaves the field, DirtyFields and AssignmentParams as
				' they were.
				If ExpressionParams.ContainsKey("@param_CustomerCode") Then Throw New ExpressionFoundException("CustomerCode")
				m_CustomerCode = Value
				' There is no comparison with the current value, so assigning the same number
				' still marks the field dirty and queues "@param_CustomerCode" for saving.
				DirtyFields.Item("CustomerCode") = "CustomerCode"
				' The assignment parameter key is "@param_" plus the column name, the same key the
				' expression check above looks for, so the two collections always refer to a
				' column by one name.
				AssignmentParams.Item("@param_CustomerCode") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Private m_SupplierCode As String
	Public Property SupplierCode() As String
		Get
			If Not IsAffected Then
				SupplierCode = m_SupplierCode
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SupplierCode") Then Throw New ExpressionFoundException("SupplierCode")
				m_SupplierCode = Value
				DirtyFields.Item("SupplierCode") = "SupplierCode"
				AssignmentParams.Item("@param_SupplierCode") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' FromStatus and ToStatus are set independently, and nothing here checks that they differ or
	''' fall within a range.
	''' </summary>
	Private m_FromStatus As Integer
	Public Property FromStatus() As Integer
		Get
			If Not IsAffected Then
				FromStatus = m_FromStatus
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_FromStatus") Then Throw New ExpressionFoundException("FromStatus")
				m_FromStatus = Value
				DirtyFields.Item("FromStatus") = "FromStatus"
				AssignmentParams.Item("@param_FromStatus") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Private m_ToStatus As Integer
	Public Property ToStatus() As Integer
		Get
			If Not IsAffected Then
				ToStatus = m_ToStatus
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ToStatus") Then Throw New ExpressionFoundException("ToStatus")
				m_ToStatus = Value
				DirtyFields.Item("ToStatus") = "ToStatus"
				AssignmentParams.Item("@param_ToStatus") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' Until a row is loaded or a value is set, a Date field holds the type's default, midnight of
	''' 1 January 0001, not Nothing.
	''' </summary>
	Private m_ChangedDate As Date
	''' <summary>
	''' ChangedDate and ChangedTime are separate Date columns loaded independently. A NULL in one
	''' leaves only that field unchanged.
	''' </summary>
	Public Property ChangedDate() As Date
		Get
			If Not IsAffected Then
				ChangedDate = m_ChangedDate
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChangedDate") Then Throw New ExpressionFoundException("ChangedDate")
				m_ChangedDate = Value
				DirtyFields.Item("ChangedDate") = "ChangedDate"
				AssignmentParams.Item("@param_ChangedDate") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Private m_ChangedUser As String
	Public Property ChangedUser() As String
		Get
			If Not IsAffected Then
				ChangedUser = m_ChangedUser
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChangedUser") Then Throw New ExpressionFoundException("ChangedUser")
				m_ChangedUser = Value
				DirtyFields.Item("ChangedUser") = "ChangedUser"
				AssignmentParams.Item("@param_ChangedUser") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' Although named for a time, this is a full Date value, so it carries its own date part as
	''' read from the ChangedTime column.
	''' </summary>
	Private m_ChangedTime As Date
	Public Property ChangedTime() As Date
		Get
			If Not IsAffected Then
				ChangedTime = m_ChangedTime
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As Date)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_ChangedTime") Then Throw New ExpressionFoundException("ChangedTime")
				m_ChangedTime = Value
				DirtyFields.Item("ChangedTime") = "ChangedTime"
				AssignmentParams.Item("@param_ChangedTime") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' Any Integer is accepted, and this class does not check the value against any set of modes.
	''' </summary>
	Private m_TransactionMode As Integer
	Public Property TransactionMode() As Integer
		Get
			If Not IsAffected Then
				TransactionMode = m_TransactionMode
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransactionMode") Then Throw New ExpressionFoundException("TransactionMode")
				m_TransactionMode = Value
				DirtyFields.Item("TransactionMode") = "TransactionMode"
				AssignmentParams.Item("@param_TransactionMode") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	Private m_TransNo As String
	Public Property TransNo() As String
		Get
			If Not IsAffected Then
				TransNo = m_TransNo
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransNo") Then Throw New ExpressionFoundException("TransNo")
				m_TransNo = Value
				DirtyFields.Item("TransNo") = "TransNo"
				AssignmentParams.Item("@param_TransNo") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

	''' <summary>
	''' An unloaded or never-set amount reads as 0, which looks the same as a stored amount of zero.
	''' </summary>
	Private m_TransAmount As Double
	''' <summary>
	''' Double is binary floating point, so 0.1 + 0.2 gives 0.30000000000000004. Summed amounts can
	''' therefore differ slightly from decimal arithmetic.
	''' </summary>
	Public Property TransAmount() As Double
		Get
			If Not IsAffected Then
				TransAmount = m_TransAmount
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Get
		Set(ByVal Value As Double)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TransAmount") Then Throw New ExpressionFoundException("TransAmount")
				m_TransAmount = Value
				DirtyFields.Item("TransAmount") = "TransAmount"
				AssignmentParams.Item("@param_TransAmount") = Value
			Else
				Throw New NoCurrentStatusChangeDetailsException
			End If
		End Set
	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' This constructor takes no Condition, so it has no selection text to pass to the base.
	''' </summary>
	Protected Sub New(Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		' Table is assigned only after the base constructor returns.
		Table = "StatusChangeDetails"
	End Sub

	''' <summary>
	''' IsLockRequired defaults to False and is passed to the base with the Condition, connection
	''' and transaction unchanged.
	''' </summary>
	Protected Sub New(Condition As String, Connection As IDbConnection, Optional Transaction As IDbTransaction = Nothing, Optional IsLockRequired As Boolean =False)
		MyBase.New(Condition, Connection, Transaction,IsLockRequired)
		Table = "StatusChangeDetails"
	End Sub


#End Region

#Region "Methods & Functions"

	''' <summary>
	''' Writes the backing fields directly, so loaded values are not dirty. If one instance is
	''' reused for another row, any column that is NULL in the new row keeps the previous row's
	''' value.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(Reader As IDataReader)
		' Each column is read by name, so column order in the query does not matter. Only non-NULL
		' values are copied, and each is converted with CType from the reader's Object.
		Try
			' GetOrdinal throws IndexOutOfRangeException if the query omits a column, so all ten
			' must be selected.
			If Not Reader.IsDBNull(Reader.GetOrdinal("CustomerCode")) Then m_CustomerCode = CType(Reader.GetValue(Reader.GetOrdinal("CustomerCode")),Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SupplierCode")) Then m_SupplierCode = CType(Reader.GetValue(Reader.GetOrdinal("SupplierCode")),String)
			' CType to Integer narrows wider numeric values. For example, a stored 3000000000
			' exceeds Integer.MaxValue and raises OverflowException, which leaves this method
			' through the catch below, with the fields read before it already overwritten.
			If Not Reader.IsDBNull(Reader.GetOrdinal("FromStatus")) Then m_FromStatus = CType(Reader.GetValue(Reader.GetOrdinal("FromStatus")),Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ToStatus")) Then m_ToStatus = CType(Reader.GetValue(Reader.GetOrdinal("ToStatus")),Integer)
			' A DateTime value from the reader converts directly. A value of another type goes
			' through Visual Basic's conversion rules and throws InvalidCastException if it cannot
			' be converted.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedDate")) Then m_ChangedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChangedDate")),Date)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedUser")) Then m_ChangedUser = CType(Reader.GetValue(Reader.GetOrdinal("ChangedUser")),String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedTime")) Then m_ChangedTime = CType(Reader.GetValue(Reader.GetOrdinal("ChangedTime")),Date)
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransactionMode")) Then m_TransactionMode = CType(Reader.GetValue(Reader.GetOrdinal("TransactionMode")),Integer)
			' TransNo is converted to String, so a numeric column value would become its text form
			' rather than fail.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransNo")) Then m_TransNo = CType(Reader.GetValue(Reader.GetOrdinal("TransNo")),String)
			' A SQL decimal such as 12.34 becomes the nearest Double, so digits beyond about 15 to
			' 17 significant figures are not kept.
			If Not Reader.IsDBNull(Reader.GetOrdinal("TransAmount")) Then m_TransAmount = CType(Reader.GetValue(Reader.GetOrdinal("TransAmount")),Double)
		Catch e As Exception
			' The same exception object is rethrown, so callers see the original type and message.
			' Throw e restarts the reported stack trace at this line, while a bare Throw would
			' keep the original one.
			Throw e
		End Try
	End Sub


#End Region

End Class
