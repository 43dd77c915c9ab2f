' Maps one row of the CategoryMaster table to typed fields and keeps a record of pending column
' changes for the inherited wrapper. A data reader fills the fields through
' SetFieldValuesToFieldMembers, and the getters read them back. Each setter writes its field, adds
' the column name to DirtyFields and puts the value in AssignmentParams under "@param_" plus the
' column name. SetProperties and GetProperties move many columns at once through a Hashtable. All
' accessors throw NoCurrentCategoryMasterException while IsAffected is True, and a setter refuses
' a column already present in ExpressionParams.
Imports System.Reflection
Imports System.Collections
Imports System.Data
Imports Fennoren

''' <summary>
''' MustInherit with Protected constructors, so instances come only from derived classes.
''' </summary>
<Serializable()> Public MustInherit Class GenericCategoryMaster
	Inherits GenericWrapper

	''' <summary>
	''' The eleven backing fields start at their type defaults and change only through a setter or a
	''' non-NULL reader column.
	''' </summary>
	Private m_CategoryCode As String
	Private m_Description As String
	Private m_CreationDate As Date
	Private m_CreatedbyUser As String
	Private m_ModifiedbyUser As String
	Private m_ModifiedDate As Date
	Private m_IsActive As Boolean
	Private m_IsImported As Boolean
	Private m_FileName As String
	Private m_ImportedDate As Date
	Private m_OldCode As String
	

	Public Property CategoryCode() As String
		Get
			If IsAffected = False Then
				Return m_CategoryCode
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				' Tested before any write, so a refused value changes neither the field nor either
				' collection.
				If ExpressionParams.ContainsKey("@param_CategoryCode") _
				Then
					Throw New ExpressionFoundException("CategoryCode")
				Else
					m_CategoryCode = Value
					' Keyed writes mean assigning the same property repeatedly keeps a single
					' entry, holding the latest value.
					DirtyFields("CategoryCode") = "CategoryCode"
					AssignmentParams.Item("@param_CategoryCode") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	Public Property Description() As String
		Get
			If IsAffected = False Then
				Return m_Description
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_Description") _
				Then
					Throw New ExpressionFoundException("Description")
				Else
					m_Description = Value
					DirtyFields("Description") = "Description"
					AssignmentParams.Item("@param_Description") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' Reads Date.MinValue on a fresh instance until the column is non-NULL or a value is assigned.
	''' </summary>
	Public Property CreationDate() As Date
		Get
			If IsAffected = False Then
				Return m_CreationDate
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreationDate") _
				Then
					Throw New ExpressionFoundException("CreationDate")
				Else
					m_CreationDate = Value
					DirtyFields("CreationDate") = "CreationDate"
					AssignmentParams.Item("@param_CreationDate") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' The member, DirtyFields key and parameter name all spell "CreatedbyUser" with a lowercase b,
	''' and GetProperties finds properties case-sensitively by this exact spelling.
	''' </summary>
	Public Property CreatedbyUser() As String
		Get
			If IsAffected = False Then
				Return m_CreatedbyUser
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_CreatedbyUser") _
				Then
					Throw New ExpressionFoundException("CreatedbyUser")
				Else
					m_CreatedbyUser = Value
					DirtyFields("CreatedbyUser") = "CreatedbyUser"
					AssignmentParams.Item("@param_CreatedbyUser") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	Public Property ModifiedbyUser() As String
		Get
			If IsAffected = False Then
				Return m_ModifiedbyUser
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedbyUser") _
				Then
					Throw New ExpressionFoundException("ModifiedbyUser")
				Else
					m_ModifiedbyUser = Value
					DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
					AssignmentParams.Item("@param_ModifiedbyUser") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	Public Property ModifiedDate() As Date
		Get
			If IsAffected = False Then
				Return m_ModifiedDate
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ModifiedDate") _
				Then
					Throw New ExpressionFoundException("ModifiedDate")
				Else
					m_ModifiedDate = Value
					DirtyFields("ModifiedDate") = "ModifiedDate"
					AssignmentParams.Item("@param_ModifiedDate") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	Public Property IsActive() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsActive
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsActive") _
				Then
					Throw New ExpressionFoundException("IsActive")
				Else
					m_IsActive = Value
					DirtyFields("IsActive") = "IsActive"
					AssignmentParams.Item("@param_IsActive") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' Boolean flag handled with the same guards as the rest; the value is stored as given.
	''' </summary>
	Public Property IsImported() As Boolean
		Get
			If IsAffected = False Then
				Return m_IsImported
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As Boolean)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_IsImported") _
				Then
					Throw New ExpressionFoundException("IsImported")
				Else
					m_IsImported = Value
					DirtyFields("IsImported") = "IsImported"
					AssignmentParams.Item("@param_IsImported") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	Public Property FileName() As String
		Get
			If IsAffected = False Then
				Return m_FileName
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_FileName") _
				Then
					Throw New ExpressionFoundException("FileName")
				Else
					m_FileName = Value
					DirtyFields("FileName") = "FileName"
					AssignmentParams.Item("@param_FileName") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' Like CreationDate, this defaults to Date.MinValue when never loaded or set.
	''' </summary>
	Public Property ImportedDate() As Date
		Get
			If IsAffected = False Then
				Return m_ImportedDate
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As Date)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_ImportedDate") _
				Then
					Throw New ExpressionFoundException("ImportedDate")
				Else
					m_ImportedDate = Value
					DirtyFields("ImportedDate") = "ImportedDate"
					AssignmentParams.Item("@param_ImportedDate") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property

	''' <summary>
	''' Last of the column properties; the same IsAffected and ExpressionParams rules apply.
	''' </summary>
	Public Property OldCode() As String
		Get
			If IsAffected = False Then
				Return m_OldCode
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Get
		Set(ByVal Value As String)
			If IsAffected = False Then
				If ExpressionParams.ContainsKey("@param_OldCode") _
				Then
					Throw New ExpressionFoundException("OldCode")
				Else
					m_OldCode = Value
					DirtyFields("OldCode") = "OldCode"
					AssignmentParams.Item("@param_OldCode") = Value
				End If
			Else
				Throw New NoCurrentCategoryMasterException
			End If
		End Set
	End Property


	''' <summary>
	''' Sets Table to "CategoryMaster" once the base constructor has finished with the connection
	''' and optional transaction.
	''' </summary>
	Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
		MyBase.New(Connection, Transaction)
		Me.Table = "CategoryMaster"
	End Sub

	''' <summary>
	''' Passes the condition, connection, optional transaction and lock flag through to the base
	''' unchanged.
	''' </summary>
	Protected Sub New(ByVal Condition As String, ByVal Connection _
					  As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, _
					  Optional ByVal IsLockRequired As Boolean = False)

		MyBase.New(Condition, Connection, Transaction, IsLockRequired)
		Me.Table = "CategoryMaster"
	End Sub

	''' <summary>
	''' Loads the reader's current row into the fields directly, so loading marks nothing dirty and
	''' adds no assignment parameters. Every column is found by name, and a missing column makes
	''' GetOrdinal throw. A NULL column keeps the field's previous value. The Object from GetValue
	''' is converted implicitly to the field type and throws if it cannot be.
	''' </summary>
	Protected Overloads Overridable Sub SetFieldValuesToFieldMembers(ByVal _
																	 Reader As _
																	 IDataReader)
		Try
			If Reader.IsDBNull(Reader.GetOrdinal("CategoryCode")) = False _
			Then
				m_CategoryCode = Reader.GetValue(Reader.GetOrdinal("CategoryCode"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("Description")) = False Then
				m_Description = Reader.GetValue(Reader.GetOrdinal("Description"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
				m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False _
			Then
				m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False _
			Then
				m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False _
			Then
				m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IsActive")) = False Then
				m_IsActive = Reader.GetValue(Reader.GetOrdinal("IsActive"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("IsImported")) = False Then
				m_IsImported = Reader.GetValue(Reader.GetOrdinal("IsImported"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("FileName")) = False Then
				m_FileName = Reader.GetValue(Reader.GetOrdinal("FileName"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("ImportedDate")) = False _
			Then
				m_ImportedDate = Reader.GetValue(Reader.GetOrdinal("ImportedDate"))
			End If
			If Reader.IsDBNull(Reader.GetOrdinal("OldCode")) = False Then
				m_OldCode = Reader.GetValue(Reader.GetOrdinal("OldCode"))
			End If
		Catch ex As Exception
			' Any failure is rethrown; fields already filled before it remain filled.
			Throw ex
		End Try
	End Sub

	Public Sub SetProperties(ByVal PropertyTable As Hashtable)
		Dim KeyName As String

		Try
			For Each KeyName In PropertyTable.Keys
				'Add to the Dirty Field Collection
				DirtyFields.Item(KeyName) = "" & KeyName & ""
				'Add to Assignment Param Collection
				AssignmentParams.Item("@param_" & Replace(KeyName.ToString, " ", "")) = PropertyTable.Item(KeyName)
			Next
		Catch ex As Exception
			Throw ex
		End Try

	End Sub

	''' <summary>
	''' Overwrites each value in PropertyTable with the current value of the public property named
	''' by its key, spaces removed. Key "Created by User" maps to CreatedbyUser and succeeds. Key
	''' "Created By User" maps to CreatedByUser and throws PropertyNotFoundException, because the
	''' lookup is case-sensitive.
	''' </summary>
	Public Sub GetProperties(ByRef PropertyTable As Hashtable)
		Dim SetTable As New Hashtable
		Dim KeyName As String
		Dim PropertyInformation As PropertyInfo
		Dim ClassType As Type

		Try
			ClassType = Me.GetType
			' Works from a copy of the keys because assigning PropertyTable.Item during
			' enumeration of PropertyTable.Keys would break the enumerator.
			For Each KeyName In PropertyTable.Keys
				SetTable.Add(KeyName, PropertyTable.Item(KeyName))
			Next
			For Each KeyName In SetTable.Keys
				PropertyInformation = ClassType.GetProperty(Replace(KeyName, " ", ""))
				If PropertyInformation Is Nothing = False Then
					' Runs the getter through reflection, so its NoCurrentCategoryMasterException
					' surfaces wrapped in a TargetInvocationException.
					PropertyTable.Item(KeyName) = PropertyInformation.GetValue(Me, Nothing)
				Else
					' Aborts on the first unmatched key after earlier keys have already been
					' rewritten. The message always names "CategoryMaster", not the runtime type.
					Throw New PropertyNotFoundException("Property Not Found : " & Replace(KeyName, " ", "") & " in type " & "CategoryMaster", Replace(KeyName, " ", ""), "CategoryMaster")
				End If
			Next

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

End Class
