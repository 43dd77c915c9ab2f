'*******************************************
' CLASS: GenericEmailBook
'Table: EmailBook
'*******************************************

Imports System.Data.SqlClient
Imports Fennoren
<System.Serializable()> _
Public MustInherit Class GenericEmailBook
    Inherits GenericWrapper

  'Table Name
  Private Const MY_TABLENAME As String = "EmailBook"


  'Field Variables 
  Private m_Id As Integer
  Private m_FirstName As String
  Private m_LastName As String
  Private m_MailId As String
  Private m_CreationDate As DateTime
  Private m_CreatedbyUser As String
  Private m_ModifiedDate As DateTime
  Private m_ModifiedbyUser As String
  Private m_IsActive As Boolean
  Private m_OldCode As String


  'Default Constructor
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      ' Table is set only after the base constructor has run. The error message in
      ' SetFieldValuesToFieldMembers reads Table to name this table.
      MyBase.New(Connection, Transaction)

      Me.Table = MY_TABLENAME


  End Sub

  'Default Constructor with Full Access Control
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' Condition, Transaction and IsLockRequired go to the base constructor unchanged; this class
    ' adds only the table name.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = MY_TABLENAME
  End Sub

  'Fills the field members from the datareader
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    ' Each of the ten columns is looked up by name with GetOrdinal, so column order in the query
    ' does not matter, but every name must be present. A NULL column leaves its field with
    ' whatever value it held before, which is the type default on a fresh instance.
    Try
      If Not (Reader.IsDBNull(Reader.GetOrdinal("Id"))) Then
        ' CInt converts rather than casts, so any numeric column type is accepted while the value
        ' fits in an Integer; an out-of-range value throws OverflowException into the general
        ' catch.
        m_Id = CInt(Reader.GetValue(Reader.GetOrdinal("Id")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("FirstName"))) Then
        m_FirstName = CStr(Reader.GetValue(Reader.GetOrdinal("FirstName")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("LastName"))) Then
        m_LastName = CStr(Reader.GetValue(Reader.GetOrdinal("LastName")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("MailId"))) Then
        m_MailId = CStr(Reader.GetValue(Reader.GetOrdinal("MailId")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
        m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) Then
        m_CreatedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
        m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) Then
        m_ModifiedbyUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("IsActive"))) Then
        m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("OldCode"))) Then
        m_OldCode = CStr(Reader.GetValue(Reader.GetOrdinal("OldCode")))
			End If

    Catch Ex As IndexOutOfRangeException
      ' GetOrdinal throws IndexOutOfRangeException for a column the reader lacks. The reader is
      ' closed before the exception is wrapped, and the caught message fills the field-name slot
      ' of the new text.
      Reader.Close()
      Throw New ApplicationException("The Field " + Ex.Message + " does not exist in table " + Table)

    Catch Ex1 As Exception
      ' Any other failure, such as a failed conversion, also closes the reader before it is
      ' rethrown, so the caller cannot keep reading from it.
      Reader.Close()
      Throw Ex1

    End Try


  End Sub

  'Accessor properties for the fields



    Public Property Id() As Integer
      Get

		' Every getter follows this pattern: once IsAffected is True, even values loaded earlier
		' can no longer be read.
		If Not IsAffected Then
	      Return m_Id

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As Integer)

		' Every setter applies the same IsAffected check. It then refuses a value for a column
		' whose parameter name already has an entry in ExpressionParams.
		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_Id") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("Id")
			End If
			' The field, DirtyFields and AssignmentParams are updated together. Setting the same
			' property twice overwrites the same keys, so each column stays queued once with its
			' latest value.
			m_Id = Value
			DirtyFields("Id") = "Id"
			AssignmentParams("@param_Id") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property FirstName() As String
      Get

		If Not IsAffected Then
	      Return m_FirstName

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_FirstName") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("FirstName")
			End If
			m_FirstName = Value
			DirtyFields("FirstName") = "FirstName"
			AssignmentParams("@param_FirstName") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property LastName() As String
      Get

		If Not IsAffected Then
	      Return m_LastName

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_LastName") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("LastName")
			End If
			m_LastName = Value
			DirtyFields("LastName") = "LastName"
			AssignmentParams("@param_LastName") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property MailId() As String
      Get

		If Not IsAffected Then
	      Return m_MailId

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_MailId") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("MailId")
			End If
			m_MailId = Value
			DirtyFields("MailId") = "MailId"
			AssignmentParams("@param_MailId") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property CreationDate() As DateTime
      Get

		If Not IsAffected Then
	      Return m_CreationDate

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As DateTime)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_CreationDate") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("CreationDate")
			End If
			m_CreationDate = Value
			DirtyFields("CreationDate") = "CreationDate"
			AssignmentParams("@param_CreationDate") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property CreatedbyUser() As String
      Get

		If Not IsAffected Then
	      Return m_CreatedbyUser

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_CreatedbyUser") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("CreatedbyUser")
			End If
			m_CreatedbyUser = Value
			DirtyFields("CreatedbyUser") = "CreatedbyUser"
			AssignmentParams("@param_CreatedbyUser") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property ModifiedDate() As DateTime
      Get

		If Not IsAffected Then
	      Return m_ModifiedDate

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As DateTime)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_ModifiedDate") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("ModifiedDate")
			End If
			m_ModifiedDate = Value
			DirtyFields("ModifiedDate") = "ModifiedDate"
			AssignmentParams("@param_ModifiedDate") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property ModifiedbyUser() As String
      Get

		If Not IsAffected Then
	      Return m_ModifiedbyUser

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_ModifiedbyUser") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("ModifiedbyUser")
			End If
			m_ModifiedbyUser = Value
			DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
			AssignmentParams("@param_ModifiedbyUser") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property IsActive() As Boolean
      Get

		If Not IsAffected Then
	      Return m_IsActive

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As Boolean)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_IsActive") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("IsActive")
			End If
			' For example, setting IsActive to False stores False in m_IsActive,
			' DirtyFields("IsActive") = "IsActive" and AssignmentParams("@param_IsActive") =
			' False.
			m_IsActive = Value
			DirtyFields("IsActive") = "IsActive"
			AssignmentParams("@param_IsActive") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property
    Public Property OldCode() As String
      Get

		If Not IsAffected Then
	      Return m_OldCode

		
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_OldCode") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("OldCode")
			End If
			m_OldCode = Value
			DirtyFields("OldCode") = "OldCode"
			AssignmentParams("@param_OldCode") = Value
		Else
			Throw New NoCurrentEmailBookException()
		End If


      End Set
    End Property

''' <summary>
''' Marks every key dirty and queues its value. It skips the IsAffected and ExpressionParams checks
''' that the setters make, and it leaves the m_ fields untouched, so getters keep returning the
''' previously loaded values. Keys are not checked against the property names.
''' </summary>
Public sub SetProperties(PropertyTable As Hashtable)

      	Try

			Dim propertyname As String

			For Each propertyname In PropertyTable.Keys
					DirtyFields(Replace(propertyname.ToString()," ","")) = "" +   Replace(propertyname.ToString()," ","")   + ""
					' The dirty key and the parameter key both have the spaces removed. For
					' example, "Last Name" is marked dirty as "LastName" and queued as
					' "@param_LastName".
					AssignmentParams("@param_" + Replace(propertyname.ToString()," ","")) = PropertyTable(propertyname)
			Next


		Catch exp As Exception
		Throw exp
		End Try
	End Sub

''' <summary>
''' Replaces each value in PropertyTable with the current value of the property named by the key
''' with its spaces removed, and keeps the caller's original key. For example, the key "First Name"
''' reads FirstName and stores the result back under "First Name".
''' </summary>
Public sub GetProperties(ByRef PropertyTable As Hashtable)

      	Try


			Dim objType As Type = Me.GetType()
			' The keys are copied first because overwriting an entry of a Hashtable while
			' enumerating its own Keys invalidates the enumerator and throws
			' InvalidOperationException.
			Dim refParam As Hashtable = new Hashtable()
			Dim propName As String

			For Each propName In PropertyTable.Keys
				refParam.Add(propName,PropertyTable(PropName))
			Next

			For Each propName In refParam.keys

				Dim propInfo As System.Reflection.PropertyInfo
				' GetProperty searches the runtime type, so properties declared in a subclass are
				' found too. The match is case-sensitive, so "firstname" finds nothing.
				propInfo = objType.GetProperty(Replace(propName," ",""))

				If (Not propInfo Is Nothing) Then
					' GetValue runs the getter, so while IsAffected is True this throws
					' NoCurrentEmailBookException, wrapped by reflection, instead of returning a
					' value.
					PropertyTable(PropName) = propInfo.GetValue(Me,Nothing)
				Else
					' A key with no matching property ends the loop, and keys handled before it
					' have already been overwritten in PropertyTable.
					Throw new Fennoren.PropertyNotFoundException("Property Not Found : "+Replace(propName," ","")+" in type "+MY_TABLENAME,Replace(propName," ",""),MY_TABLENAME)
				End If

			Next

		Catch exp As Exception
		Throw exp
		End Try
	End Sub


End Class
