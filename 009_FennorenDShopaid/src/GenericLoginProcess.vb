' Maps one LoginProcess table row onto a GenericWrapper subclass with one private field per
' column. Getters and setters both throw once IsAffected is true. An allowed set writes the field,
' records the column in DirtyFields and the value in AssignmentParams, and is refused if
' ExpressionParams already holds that column. SetFieldValuesToFieldMembers fills fields from a
' reader without marking them dirty.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports Fennoren
<System.Serializable()>
Public MustInherit Class GenericLoginProcess
	Inherits GenericWrapper
	Private m_ProcessId As Integer, m_UserName As System.String, m_SystemName As System.String
	Public Property ProcessId() As Integer
		Get
			If IsAffected Then
				Throw (New NoCurrentLoginProcessException)
			Else
				Return (m_ProcessId)
			End If
		End Get
		Set(ByVal Value As Integer)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ProcessId") Then
					Throw (New ExpressionFoundException("ProcessId"))
				Else
					m_ProcessId = Value
					DirtyFields("ProcessId") = "ProcessId"
					AssignmentParams("@param_ProcessId") = Value
				End If
			Else
				Throw (New NoCurrentLoginProcessException)
			End If
		End Set
	End Property
	Public Property UserName() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentLoginProcessException)
			Else
				Return (m_UserName)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_UserName") Then
					Throw (New ExpressionFoundException("UserName"))
				Else
					m_UserName = Value
					DirtyFields("UserName") = "UserName"
					AssignmentParams("@param_UserName") = Value
				End If
			Else
				Throw (New NoCurrentLoginProcessException)
			End If
		End Set
	End Property
	Public Property SystemName() As System.String
		Get
			If IsAffected Then
				Throw (New NoCurrentLoginProcessException)
			Else
				Return (m_SystemName)
			End If
		End Get
		Set(ByVal Value As System.String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_SystemName") Then
					Throw (New ExpressionFoundException("SystemName"))
				Else
					m_SystemName = Value
					DirtyFields("SystemName") = "SystemName"
					AssignmentParams("@param_SystemName") = Value
				End If
			Else
				Throw (New NoCurrentLoginProcessException)
			End If
		End Set
	End Property
	''' <summary>
	''' Table is assigned only after the base constructor returns, so it names LoginProcess for
	''' every later call but not during MyBase.New itself.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		MyBase.Table = "LoginProcess"
	End Sub
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		MyBase.Table = "LoginProcess"
	End Sub
	''' <summary>
	''' Columns are looked up by name, so their order in the query does not matter. Each of the
	''' three must be present, or GetOrdinal throws and the exception reaches the caller.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Reader.IsDBNull(Reader.GetOrdinal("ProcessId")) = False Then
				m_ProcessId = Reader.GetValue(Reader.GetOrdinal("ProcessId"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("UserName")) = False Then
				m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("SystemName")) = False Then
				m_SystemName = Reader.GetValue(Reader.GetOrdinal("SystemName"))
			End If
		Catch E As Exception
			Throw (E)
		End Try
	End Sub
End Class
