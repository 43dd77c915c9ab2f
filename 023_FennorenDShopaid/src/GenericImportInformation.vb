' Holds one row of the "ImportInformation" table as eight typed fields over GenericWrapper,
' following the same scheme as the other generic table classes here. A reader row is copied into
' the private fields by SetFieldValuesToFieldMembers without marking anything dirty. Each property
' setter then records its column in DirtyFields and its value in AssignmentParams under an
' "@param_" key, refusing columns already present in ExpressionParams. All getters and setters
' throw NoCurrentImportInformationException while IsAffected is True.
Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericImportInformation
	Inherits GenericWrapper

	''' <summary>
	''' Table is assigned after MyBase.New returns, so the base constructor runs before the name is
	''' set.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Table = "ImportInformation"
	End Sub

	''' <summary>
	''' Condition, Transaction and IsLockRequired go straight to the base overload; only the table
	''' name is added here.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Table = "ImportInformation"
	End Sub

	Private m_Id As Integer

	Private m_UserName As String

	Private m_DateofImport As DateTime

	Private m_TimeofImport As DateTime

	Private m_Master As String

	Private m_NoOfRowsInserted As Integer

	Private m_NoOfRowsModified As Integer

	Private m_SystemName As String

	Public Property Id() As Integer
		Get
			' The field is returned only while IsAffected is False; otherwise the call throws
			' instead of returning a value.
			If Not IsAffected Then
				Return m_Id
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			' The write is refused with ExpressionFoundException when ExpressionParams already
			' holds "@param_Id"; otherwise the field, DirtyFields and AssignmentParams are updated
			' together.
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Id") Then
					Throw New ExpressionFoundException("Id")
				End If
				m_Id = Value
				DirtyFields("Id") = "Id"
				AssignmentParams("@param_Id") = Value
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Set
	End Property

	Public Property UserName() As String
		Get
			If Not IsAffected Then
				Return m_UserName
			Else
				Throw New NoCurrentImportInformationException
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
				Throw New NoCurrentImportInformationException
			End If
		End Set
	End Property

	''' <summary>
	''' DateofImport and TimeofImport are separate DateTime values stored and queued as given;
	''' nothing here combines them or clears the time or date part of either.
	''' </summary>
	Public Property DateofImport() As DateTime
		Get
			If Not IsAffected Then
				Return m_DateofImport
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_DateofImport") Then
					Throw New ExpressionFoundException("DateofImport")
				End If
				m_DateofImport = Value
				DirtyFields("DateofImport") = "DateofImport"
				AssignmentParams("@param_DateofImport") = Value
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Set
	End Property

	Public Property TimeofImport() As DateTime
		Get
			If Not IsAffected Then
				Return m_TimeofImport
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Get
		Set(ByVal Value As DateTime)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_TimeofImport") Then
					Throw New ExpressionFoundException("TimeofImport")
				End If
				m_TimeofImport = Value
				DirtyFields("TimeofImport") = "TimeofImport"
				AssignmentParams("@param_TimeofImport") = Value
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Set
	End Property

	Public Property Master() As String
		Get
			If Not IsAffected Then
				Return m_Master
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_Master") Then
					Throw New ExpressionFoundException("Master")
				End If
				m_Master = Value
				DirtyFields("Master") = "Master"
				AssignmentParams("@param_Master") = Value
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Set
	End Property

	''' <summary>
	''' The row counts are plain Integers with no range check, so a negative value is stored and
	''' queued unchanged.
	''' </summary>
	Public Property NoOfRowsInserted() As Integer
		Get
			If Not IsAffected Then
				Return m_NoOfRowsInserted
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NoOfRowsInserted") Then
					Throw New ExpressionFoundException("NoOfRowsInserted")
				End If
				m_NoOfRowsInserted = Value
				DirtyFields("NoOfRowsInserted") = "NoOfRowsInserted"
				AssignmentParams("@param_NoOfRowsInserted") = Value
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Set
	End Property

	Public Property NoOfRowsModified() As Integer
		Get
			If Not IsAffected Then
				Return m_NoOfRowsModified
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Get
		Set(ByVal Value As Integer)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_NoOfRowsModified") Then
					Throw New ExpressionFoundException("NoOfRowsModified")
				End If
				m_NoOfRowsModified = Value
				DirtyFields("NoOfRowsModified") = "NoOfRowsModified"
				AssignmentParams("@param_NoOfRowsModified") = Value
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Set
	End Property

	Public Property SystemName() As String
		Get
			If Not IsAffected Then
				Return m_SystemName
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Get
		Set(ByVal Value As String)
			If Not IsAffected Then
				If ExpressionParams.ContainsKey("@param_SystemName") Then
					Throw New ExpressionFoundException("SystemName")
				End If
				m_SystemName = Value
				DirtyFields("SystemName") = "SystemName"
				AssignmentParams("@param_SystemName") = Value
			Else
				Throw New NoCurrentImportInformationException
			End If
		End Set
	End Property

	''' <summary>
	''' Copies the current reader row into the fields by column name; a DBNull column leaves its
	''' field at its previous value, for example 0 for NoOfRowsInserted on a fresh instance. The
	''' reader must already be on a row.
	''' </summary>
	Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
		Try
			If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then
				m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
				m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("DateofImport")) Then
				' If the provider returns a value CType cannot turn into DateTime, the resulting
				' InvalidCastException goes to the general handler below.
				m_DateofImport = CType(Reader.GetValue(Reader.GetOrdinal("DateofImport")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("TimeofImport")) Then
				m_TimeofImport = CType(Reader.GetValue(Reader.GetOrdinal("TimeofImport")), DateTime)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("Master")) Then
				m_Master = CType(Reader.GetValue(Reader.GetOrdinal("Master")), String)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfRowsInserted")) Then
				m_NoOfRowsInserted = CType(Reader.GetValue(Reader.GetOrdinal("NoOfRowsInserted")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("NoOfRowsModified")) Then
				m_NoOfRowsModified = CType(Reader.GetValue(Reader.GetOrdinal("NoOfRowsModified")), Integer)
			End If
			If Not Reader.IsDBNull(Reader.GetOrdinal("SystemName")) Then
				m_SystemName = CType(Reader.GetValue(Reader.GetOrdinal("SystemName")), String)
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
