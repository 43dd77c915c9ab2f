' Represents one AuditLog row, the six columns UserName through ClosedStatus, as typed fields read
' from a data reader. Setters go through the same checks as the other wrappers: they throw
' NoCurrentAuditLogException while IsAffected is True, throw ExpressionFoundException when
' ExpressionParams already holds the column's parameter, and otherwise mark the column in
' DirtyFields and queue the value in AssignmentParams. Loading skips NULL columns and writes the
' fields directly.
Imports System.Data.SqlClient
<System.Serializable()> _
Partial Public MustInherit Class GenericAuditLog
	Inherits GenericWrapper

#Region "Class Member Declarations"
	Private m_UserName As String
	Private m_ModuleId As Integer
	Private m_LoginDate As DateTime
	''' <summary>
	''' LogoutDate is a non-nullable DateTime, so a NULL LogoutDate column leaves it at
	''' DateTime.MinValue on a fresh object, and callers cannot tell that apart from an explicit
	''' DateTime.MinValue.
	''' </summary>
	Private m_LogoutDate As DateTime
	Private m_SystemName As String
	Private m_ClosedStatus As Integer
#End Region

#Region "Properties"
	Public Property UserName() As String
		Get
			If Not Me.IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_UserName") Then
					Throw New ExpressionFoundException("UserName")
				End If
				m_UserName = Value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("@param_UserName") = Value
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Set
	End Property
	Public Property ModuleId() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_ModuleId
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ModuleId") Then
					Throw New ExpressionFoundException("ModuleId")
				End If
				m_ModuleId = Value
				DirtyFields("ModuleId") = "ModuleId"
				AssignmentParams("@param_ModuleId") = Value
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Set
	End Property
	Public Property LoginDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_LoginDate
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LoginDate") Then
					Throw New ExpressionFoundException("LoginDate")
				End If
				m_LoginDate = Value
				DirtyFields("LoginDate") = "LoginDate"
				AssignmentParams("@param_LoginDate") = Value
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Set
	End Property
	Public Property LogoutDate() As DateTime
		Get
			If Not Me.IsAffected Then
				Return m_LogoutDate
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_LogoutDate") Then
					Throw New ExpressionFoundException("LogoutDate")
				End If
				' The loader never adds to DirtyFields, so a column that was only read from the
				' database is not listed there until a setter touches it.
				m_LogoutDate = Value
				DirtyFields("LogoutDate") = "LogoutDate"
				AssignmentParams("@param_LogoutDate") = Value
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Set
	End Property
	Public Property SystemName() As String
		Get
			If Not Me.IsAffected Then
				Return m_SystemName
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Get
		Set(ByVal Value As String)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_SystemName") Then
					Throw New ExpressionFoundException("SystemName")
				End If
				m_SystemName = Value
				DirtyFields("SystemName") = "SystemName"
				AssignmentParams("@param_SystemName") = Value
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Set
	End Property
	''' <summary>
	''' Plain Integer with no range check; any value, negative included, is stored and queued as
	''' given.
	''' </summary>
	Public Property ClosedStatus() As Integer
		Get
			If Not Me.IsAffected Then
				Return m_ClosedStatus
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not Me.IsAffected Then
				If Me.ExpressionParams.ContainsKey("@param_ClosedStatus") Then
					Throw New ExpressionFoundException("ClosedStatus")
				End If
				m_ClosedStatus = Value
				DirtyFields("ClosedStatus") = "ClosedStatus"
				AssignmentParams("@param_ClosedStatus") = Value
			Else
				Throw New NoCurrentAuditLogException
			End If
		End Set
	End Property

#End Region

#Region "Constructor"
	''' <summary>
	''' Table is set to "AuditLog" only after MyBase.New returns; Transaction defaults to Nothing.
	''' </summary>
	Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "AuditLog"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired go unchanged to the base constructor;
	''' IsLockRequired defaults to False.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "AuditLog"
	End Sub

#End Region

#Region "Private Methods"
	''' <Summary>Sets the Field values to the respective Field Members</Summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		' Columns are read by name in a fixed order; if GetOrdinal or a conversion fails on one,
		' the fields before it keep their newly read values and the rest keep their old ones.
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then Me.m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
			If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then Me.m_ModuleId = CType(Reader.GetValue(Reader.GetOrdinal("ModuleId")), Integer)
			If Not Reader.IsDBNull(Reader.GetOrdinal("LoginDate")) Then Me.m_LoginDate = CType(Reader.GetValue(Reader.GetOrdinal("LoginDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("LogoutDate")) Then Me.m_LogoutDate = CType(Reader.GetValue(Reader.GetOrdinal("LogoutDate")), DateTime)
			If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then Me.m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
			' On a fresh object a NULL ClosedStatus leaves the field at 0, the same value an
			' explicit 0 would give.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ClosedStatus")) Then Me.m_ClosedStatus = CType(Reader.GetValue(Reader.GetOrdinal("ClosedStatus")), Integer)
		Catch Ex As Exception
			' Rethrows the same exception object, so the caller sees the original error type.
			Throw Ex
		End Try
	End Sub

#End Region

End Class
