Option Strict Off
Option Explicit On
Imports Fennoren
Imports System
Imports System.Data

<Serializable()>  _
Public MustInherit Class GenericModuleTabSetting
Inherits Fennoren.GenericWrapper
	'Data Member Declarations
	Private m_ModuleId As Integer
	Private m_TabName As String
	Private m_TabIndex As Integer
	Private m_UserName As String


	'Public Properties
	Public Property ModuleId() As Integer
		Get
			' Reads are blocked the same way as writes, so once IsAffected is true no column value
			' can be read.
			If Not IsAffected Then
				Return (m_ModuleId)
			Else
				Throw New NoCurrentModuleTabSettingException
			End If
		End Get
		Set
		If Not IsAffected Then
			' The set is refused with ExpressionFoundException when an expression parameter
			' already holds this key, and the field stays unchanged.
			If ExpressionParams.ContainsKey("@param_ModuleId") Then
				Throw New ExpressionFoundException("ModuleId")
			Else
				m_ModuleId = Value
				' The key and the value are both the column name, so setting ModuleId twice leaves
				' one entry, while AssignmentParams keeps only the latest value.
				DirtyFields("ModuleId") = "ModuleId"
				AssignmentParams("@param_ModuleId") = Value
			End If
		Else
			 Throw New NoCurrentModuleTabSettingException
		End If
		End Set
	End Property

	Public Property TabName() As String
		Get
			If Not IsAffected Then
				Return (m_TabName)
			Else
				Throw New NoCurrentModuleTabSettingException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TabName") Then
				Throw New ExpressionFoundException("TabName")
			Else
				m_TabName = Value
				DirtyFields("TabName") = "TabName"
				AssignmentParams("@param_TabName") = Value
			End If
		Else
			 Throw New NoCurrentModuleTabSettingException
		End If
		End Set
	End Property

	Public Property TabIndex() As Integer
		Get
			If Not IsAffected Then
				Return (m_TabIndex)
			Else
				Throw New NoCurrentModuleTabSettingException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_TabIndex") Then
				Throw New ExpressionFoundException("TabIndex")
			Else
				m_TabIndex = Value
				DirtyFields("TabIndex") = "TabIndex"
				AssignmentParams("@param_TabIndex") = Value
			End If
		Else
			 Throw New NoCurrentModuleTabSettingException
		End If
		End Set
	End Property

	Public Property UserName() As String
		Get
			If Not IsAffected Then
				Return (m_UserName)
			Else
				Throw New NoCurrentModuleTabSettingException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_UserName") Then
				Throw New ExpressionFoundException("UserName")
			Else
				m_UserName = Value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("@param_UserName") = Value
			End If
		Else
			 Throw New NoCurrentModuleTabSettingException
		End If
		End Set
	End Property


	'Constructors
	Protected Sub New(ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction=Nothing)

	MyBase.New(Connection,Transaction)
	Table = "ModuleTabSetting"

	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction=Nothing, Optional ByVal IsLockRequired As Boolean=False)

	' Condition, Transaction and IsLockRequired pass to GenericWrapper unchanged, and this
	' constructor only adds the table name.
	MyBase.New(Condition,Connection,Transaction, IsLockRequired)
	Table = "ModuleTabSetting"

	End Sub

	Protected Overridable  Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

		' NULL columns leave their fields as they were. A column missing from the reader surfaces
		' as IndexOutOfRangeException from GetOrdinal.
		Try
		'Set Values from reader to corresponding Field Members

				If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
					' CType converts the boxed column value, so a value that cannot become an
					' Integer raises InvalidCastException, which the general Catch below handles.
					m_ModuleId = CType(Reader.GetValue(Reader.GetOrdinal("ModuleId")), Integer)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("TabName")) Then
					m_TabName = CType(Reader.GetValue(Reader.GetOrdinal("TabName")), String)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("TabIndex")) Then
					m_TabIndex = CType(Reader.GetValue(Reader.GetOrdinal("TabIndex")), Integer)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
					m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
				End If

		Catch ex As IndexOutOfRangeException
			' Both handlers close the reader before throwing, so after a failure the caller holds
			' a closed reader. On success it stays open.
			Reader.Close
			' The field name in this message is taken from ex.Message, so its wording depends on
			' the text GetOrdinal puts in that exception.
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)

		Catch e As Exception
			Reader.Close
			' Throw e rethrows the same exception object, but its stack trace restarts at this
			' line.
			Throw e
		End Try

	End Sub

End Class
