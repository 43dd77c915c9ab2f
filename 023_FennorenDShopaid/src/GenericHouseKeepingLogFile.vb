' Holds one row of the "HouseKeepingLogFile" table as four typed fields over GenericWrapper, using
' the same load-and-record scheme as the other generic table classes here. Properties read and
' write the private fields only while IsAffected is False, and each setter also records its column
' in DirtyFields and its value in AssignmentParams. SetFieldValuesToFieldMembers loads a reader
' row into the fields without marking any of them changed.
Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericHouseKeepingLogFile
	Inherits GenericWrapper

	''' <summary>
	''' Table is assigned only after the base constructor has run; both overloads set the same name.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "HouseKeepingLogFile"
	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "HouseKeepingLogFile"
	End Sub

	Private m_Id As Integer

	Private m_DateOfAccess As DateTime

	Private m_Caption As String

	Private m_UserName As String

	''' <summary>
	''' Id is read and written like every other column; nothing in this class treats it as a key or
	''' blocks changing it.
	''' </summary>
	Public Property Id() As Integer
		Get
			If Not IsAffected Then
				Return m_Id
			Else
				Throw New NoCurrentHouseKeepingLogFileException
			End If
		End Get
		Set(ByVal Value As Integer)
			' An existing "@param_Id" entry in ExpressionParams blocks the write with
			' ExpressionFoundException; otherwise the column is marked dirty and its value queued
			' in AssignmentParams.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Id") Then
					Throw New ExpressionFoundException("Id")
				End If
				m_Id = Value
				DirtyFields("Id") = "Id"
				AssignmentParams("@param_Id") = Value
			Else
				Throw New NoCurrentHouseKeepingLogFileException
			End If
		End Set
	End Property

	Public Property DateOfAccess() As DateTime
		Get
			If Not IsAffected Then
				Return m_DateOfAccess
			Else
				Throw New NoCurrentHouseKeepingLogFileException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DateOfAccess") Then
					Throw New ExpressionFoundException("DateOfAccess")
				End If
				m_DateOfAccess = Value
				DirtyFields("DateOfAccess") = "DateOfAccess"
				AssignmentParams("@param_DateOfAccess") = Value
			Else
				Throw New NoCurrentHouseKeepingLogFileException
			End If
		End Set
	End Property

	Public Property Caption() As String
		Get
			If Not IsAffected Then
				Return m_Caption
			Else
				Throw New NoCurrentHouseKeepingLogFileException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Caption") Then
					Throw New ExpressionFoundException("Caption")
				End If
				m_Caption = Value
				DirtyFields("Caption") = "Caption"
				AssignmentParams("@param_Caption") = Value
			Else
				Throw New NoCurrentHouseKeepingLogFileException
			End If
		End Set
	End Property

	Public Property UserName() As String
		Get
			If Not IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentHouseKeepingLogFileException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_UserName") Then
					Throw New ExpressionFoundException("UserName")
				End If
				m_UserName = Value
				DirtyFields("UserName") = "UserName"
				AssignmentParams("@param_UserName") = Value
			Else
				Throw New NoCurrentHouseKeepingLogFileException
			End If
		End Set
	End Property

	''' <summary>
	''' Columns are looked up by name; a DBNull value leaves its field as it was, so an instance
	''' loaded twice can keep a value from the earlier row.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
				m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DateOfAccess")) Then
				m_DateOfAccess = CType(Reader.GetValue(Reader.GetOrdinal("DateOfAccess")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Caption")) Then
				m_Caption = CType(Reader.GetValue(Reader.GetOrdinal("Caption")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
			End If
		Catch ex As IndexOutOfRangeException
			Reader.Close()
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
		Catch ex As Exception
			Reader.Close()
			Throw ex
		End Try
	End Sub

End Class
