' Wraps one record of the ModifierActionTypeMaster table on top of Fennoren.GenericWrapper,
' keeping each column in a private field that SetFieldValuesToFieldMembers fills from an open data
' reader. Each property setter updates its field and also records the column in the inherited
' DirtyFields and AssignmentParams collections under an "@param_" key. Getters and setters throw
' NoCurrentModifierActionTypeMasterException while IsAffected is true. A setter also refuses a
' column that already has an entry in ExpressionParams. SetProperties and GetProperties move
' values in bulk through a Hashtable keyed by property name.
Option Strict Off
Option Explicit On
Imports Fennoren
Imports System
Imports System.Data
Imports System.Reflection
Imports System.Collections

<Serializable()>  _
Public MustInherit Class GenericModifierActionTypeMaster
Inherits Fennoren.GenericWrapper
	'Data Member Declarations
	Private m_ActionCode As Integer
	Private m_ActionName As String
	Private m_CreationDate As Date
	Private m_CreatedbyUser As String
	Private m_ModifiedDate As Date
	Private m_ModifiedbyUser As String
	Private m_IsActive As Boolean
	Private m_Abbreviation As String


	'Public Properties
	Public Property ActionCode() As Integer
		Get
			' The cached field is returned only while IsAffected is False; otherwise the getter
			' throws instead of returning a value.
			If Not IsAffected Then
				Return (m_ActionCode)
			Else
				Throw New NoCurrentModifierActionTypeMasterException
			End If
		End Get
		Set
		If Not IsAffected Then
			' An entry in ExpressionParams for the same column takes precedence, so assigning a
			' plain value raises ExpressionFoundException and leaves the field and both
			' collections unchanged.
			If ExpressionParams.ContainsKey("@param_ActionCode") Then
				Throw New ExpressionFoundException("ActionCode")
			Else
				' The field, the dirty marker keyed by column name and the parameter keyed
				' "@param_ActionCode" are updated together; every other setter follows this
				' pattern with its own column name.
				m_ActionCode = Value
				DirtyFields("ActionCode") = "ActionCode"
				AssignmentParams("@param_ActionCode") = Value
			End If
		Else
			 Throw New NoCurrentModifierActionTypeMasterException
		End If
		End Set
	End Property

	Public Property ActionName() As String
		Get
			If Not IsAffected Then
				Return (m_ActionName)
			Else
				Throw New NoCurrentModifierActionTypeMasterException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ActionName") Then
				Throw New ExpressionFoundException("ActionName")
			Else
				m_ActionName = Value
				DirtyFields("ActionName") = "ActionName"
				AssignmentParams("@param_ActionName") = Value
			End If
		Else
			 Throw New NoCurrentModifierActionTypeMasterException
		End If
		End Set
	End Property

	Public Property CreationDate() As Date
		Get
			If Not IsAffected Then
				Return (m_CreationDate)
			Else
				Throw New NoCurrentModifierActionTypeMasterException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CreationDate") Then
				Throw New ExpressionFoundException("CreationDate")
			Else
				m_CreationDate = Value
				DirtyFields("CreationDate") = "CreationDate"
				AssignmentParams("@param_CreationDate") = Value
			End If
		Else
			 Throw New NoCurrentModifierActionTypeMasterException
		End If
		End Set
	End Property

	Public Property CreatedbyUser() As String
		Get
			If Not IsAffected Then
				Return (m_CreatedbyUser)
			Else
				Throw New NoCurrentModifierActionTypeMasterException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
				Throw New ExpressionFoundException("CreatedbyUser")
			Else
				m_CreatedbyUser = Value
				DirtyFields("CreatedbyUser") = "CreatedbyUser"
				AssignmentParams("@param_CreatedbyUser") = Value
			End If
		Else
			 Throw New NoCurrentModifierActionTypeMasterException
		End If
		End Set
	End Property

	Public Property ModifiedDate() As Date
		Get
			If Not IsAffected Then
				Return (m_ModifiedDate)
			Else
				Throw New NoCurrentModifierActionTypeMasterException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
				Throw New ExpressionFoundException("ModifiedDate")
			Else
				m_ModifiedDate = Value
				DirtyFields("ModifiedDate") = "ModifiedDate"
				AssignmentParams("@param_ModifiedDate") = Value
			End If
		Else
			 Throw New NoCurrentModifierActionTypeMasterException
		End If
		End Set
	End Property

	Public Property ModifiedbyUser() As String
		Get
			If Not IsAffected Then
				Return (m_ModifiedbyUser)
			Else
				Throw New NoCurrentModifierActionTypeMasterException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
				Throw New ExpressionFoundException("ModifiedbyUser")
			Else
				m_ModifiedbyUser = Value
				DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
				AssignmentParams("@param_ModifiedbyUser") = Value
			End If
		Else
			 Throw New NoCurrentModifierActionTypeMasterException
		End If
		End Set
	End Property

	Public Property IsActive() As Boolean
		Get
			If Not IsAffected Then
				Return (m_IsActive)
			Else
				Throw New NoCurrentModifierActionTypeMasterException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_IsActive") Then
				Throw New ExpressionFoundException("IsActive")
			Else
				m_IsActive = Value
				DirtyFields("IsActive") = "IsActive"
				AssignmentParams("@param_IsActive") = Value
			End If
		Else
			 Throw New NoCurrentModifierActionTypeMasterException
		End If
		End Set
	End Property

	Public Property Abbreviation() As String
		Get
			If Not IsAffected Then
				Return (m_Abbreviation)
			Else
				Throw New NoCurrentModifierActionTypeMasterException
			End If
		End Get
		Set
		If Not IsAffected Then
			If ExpressionParams.ContainsKey("@param_Abbreviation") Then
				Throw New ExpressionFoundException("Abbreviation")
			Else
				m_Abbreviation = Value
				DirtyFields("Abbreviation") = "Abbreviation"
				AssignmentParams("@param_Abbreviation") = Value
			End If
		Else
			 Throw New NoCurrentModifierActionTypeMasterException
		End If
		End Set
	End Property


	'Constructors
	Protected Sub New(ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction=Nothing)

	' Table is assigned after MyBase.New returns, naming the table this record works against.
	MyBase.New(Connection,Transaction)
	Table = "ModifierActionTypeMaster"

	End Sub

	Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection,Optional ByVal Transaction As IDbTransaction=Nothing, Optional ByVal IsLockRequired As Boolean=False)

	' The condition, transaction and IsLockRequired flag (default False) go straight to the base
	' constructor before the table is named.
	MyBase.New(Condition,Connection,Transaction, IsLockRequired)
	Table = "ModifierActionTypeMaster"

	End Sub

	''' <summary>
	''' Copies the reader's current row into the backing fields, looking each column up by name. The
	''' fields are written directly, so a load adds nothing to DirtyFields or AssignmentParams and
	''' nothing is marked as changed.
	''' </summary>
	Protected Overridable  Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

		Try
		'Set Values from reader to corresponding Field Members

				If Not Reader.IsDBNull(Reader.GetOrdinal("ActionCode")) Then
					m_ActionCode = CType(Reader.GetValue(Reader.GetOrdinal("ActionCode")), Integer)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("ActionName")) Then
					m_ActionName = CType(Reader.GetValue(Reader.GetOrdinal("ActionName")), String)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
					m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
					m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
					m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
					m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
					m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
				End If

				If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
					m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
				End If

		Catch ex As IndexOutOfRangeException
			' GetOrdinal raises IndexOutOfRangeException for a column the result set lacks; the
			' reader is closed and a new ApplicationException combines that message with Table.
			Reader.Close
			Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)

		Catch e As Exception
			' Any other failure also closes the reader before the exception propagates, so a
			' caller cannot keep reading from it after an error here.
			Reader.Close
			Throw e
		End Try

	End Sub

	Public Sub SetProperties(ByVal PropertyTable As HashTable)

		Dim key As String
		Try
			For Each key In PropertyTable.Keys
				DirtyFields(Replace(key.ToString(), " ", "")) = "" & Replace(key.ToString(), " ", "") & ""
				AssignmentParams("@param_" & Replace(key.ToString(), " ", "")) = PropertyTable(key)
			Next
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	Public Sub GetProperties(ByRef PropertyTable As HashTable)

		' Keys are copied into tempTable first because writing PropertyTable(key) while
		' enumerating PropertyTable.Keys would invalidate that enumerator.
		Dim tempTable As New HashTable
		Dim key As String
		Dim field As PropertyInfo
		Dim objType As Type = Me.GetType()

		Try
			For Each key In PropertyTable.Keys
				tempTable.Add(key, PropertyTable(key))
			Next

			For Each key In tempTable.Keys
				' Reflection resolves the key without spaces, so "Is Active" finds IsActive. The
				' value is read through the public getter, so the IsAffected check still applies,
				' and it is stored under the original key with its spaces.
				field = objType.GetProperty(Replace(key," ",""))
				If Not field Is Nothing Then
					PropertyTable(key) = field.GetValue(Me, Nothing)
				Else
					' An unknown name stops the loop, and keys handled earlier keep the values
					' already written into the caller's table.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(key," ","") & " in type ModifierActionTypeMaster", Replace(key," ",""), "ModifierActionTypeMaster")
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

End Class
