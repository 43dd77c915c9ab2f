' Holds the ReportName, Settings and UserName columns of one ReportSettings row on top of the base
' wrapper. Each property accessor throws NoCurrentReportSettingException while IsAffected is true.
' A setter stores the value, marks the column in DirtyFields and queues it under a p_-prefixed key
' in AssignmentParams, unless ExpressionParams already holds that key.
' SetFieldValuesToFieldMembers fills the members from a data reader row.
Imports System
Imports System.Data

<Serializable()> _
Public MustInherit Class GenericReportSetting
	Inherits Fennoren.GenericWrapper

	Protected m_ReportName As String
	Protected m_Settings As String
	Protected m_UserName As String

	Public Property ReportName() As String
		Get
			If Not IsAffected Then
				Return m_ReportName
			Else
				Throw New NoCurrentReportSettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				' A column already given an expression cannot also take a plain value, so this
				' setter throws ExpressionFoundException when p_ReportName is in ExpressionParams.
				If ExpressionParams.ContainsKey("p_ReportName") Then
					Throw New ExpressionFoundException("ReportName")
				Else
					m_ReportName = Value
					' The dirty key and the parameter key differ only by the p_ prefix, such as
					' ReportName and p_ReportName; Settings and UserName follow the same pattern.
					DirtyFields.Item("ReportName") = "ReportName"
					AssignmentParams("p_ReportName") = Value
				End If
			Else
				Throw New NoCurrentReportSettingException
			End If
		End Set
	End Property

	Public Property Settings() As String
		Get
			If Not IsAffected Then
				Return m_Settings
			Else
				Throw New NoCurrentReportSettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_Settings") Then
					Throw New ExpressionFoundException("Settings")
				Else
					m_Settings = Value
					DirtyFields.Item("Settings") = "Settings"
					AssignmentParams("p_Settings") = Value
				End If
			Else
				Throw New NoCurrentReportSettingException
			End If
		End Set
	End Property

	Public Property UserName() As String
		Get
			If Not IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentReportSettingException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("p_UserName") Then
					Throw New ExpressionFoundException("UserName")
				Else
					m_UserName = Value
					DirtyFields.Item("UserName") = "UserName"
					AssignmentParams("p_UserName") = Value
				End If
			Else
				Throw New NoCurrentReportSettingException
			End If
		End Set
	End Property

	Protected Sub New(ByVal Connection As System.Data.Common.DbConnection, _
			ByVal Transaction As System.Data.Common.DbTransaction)
		MyBase.New(Connection, Transaction)
		Me.Table = "ReportSettings"
	End Sub

	Protected Sub New(ByVal Condition As String, _
		  ByVal Connection As System.Data.Common.DbConnection, _
		  ByVal Transaction As System.Data.Common.DbTransaction, _
		  ByVal IsLockRequired As Boolean, _
		  ByVal LockType As Fennoren.DBRowLockType)
		' The base receives the condition and locking options, and Table is assigned only after
		' MyBase.New returns.
		MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
		Me.Table = "ReportSettings"
	End Sub

	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
		Try
			' A NULL column leaves its member unchanged rather than clearing it, so on a new
			' object it stays Nothing.
			If Not Reader.IsDBNull(Reader.GetOrdinal("ReportName")) Then
				m_ReportName = CStr(Reader.GetValue(Reader.GetOrdinal("ReportName")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Settings")) Then
				m_Settings = CStr(Reader.GetValue(Reader.GetOrdinal("Settings")))
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				m_UserName = CStr(Reader.GetValue(Reader.GetOrdinal("UserName")))
			End If
		Catch myEx As Exception
			' On any read error the reader is closed before the exception is thrown again.
			Reader.Close()
			Throw myEx
		End Try
	End Sub
End Class
