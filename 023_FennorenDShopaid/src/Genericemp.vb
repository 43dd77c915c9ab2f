'*******************************************
' CLASS: Genericemp
'Table: emp
'*******************************************

Imports System.Data.SqlClient
Imports Fennoren
<System.Serializable()> _
Public MustInherit Class Genericemp
    Inherits GenericWrapper

  'Table Name
  Private Const MY_TABLENAME As String = "emp"


  'Field Variables 
  Private m_EmpId As Integer
  Private m_EmpName As String
  Private m_EmpAddress As String
  Private m_EmpContact As String
  Private m_EmpDesignation As String
  Private m_EmpMailid As String
  Private m_EmpImg As Byte()


  'Default Constructor
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
      MyBase.New(Connection, Transaction)

      ' Table is assigned after the base constructor runs, and the missing-column error message
      ' reads it.
      Me.Table = MY_TABLENAME


  End Sub

  'Default Constructor with Full Access Control
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' The condition, transaction and lock flag are handed to the base constructor unchanged.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = MY_TABLENAME
  End Sub

  'Fills the field members from the datareader
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    ' A NULL column resets its field to its default: 0 for EmpId, Nothing for the strings and
    ' EmpImg.
    Try
      ' Lookups are by column name, so column order does not matter, but all seven names must be
      ' present.
      If Not (Reader.IsDBNull(Reader.GetOrdinal("EmpId"))) Then
        m_EmpId = CInt(Reader.GetValue(Reader.GetOrdinal("EmpId")))
      Else
        m_EmpId = 0
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("EmpName"))) Then
        m_EmpName = CStr(Reader.GetValue(Reader.GetOrdinal("EmpName")))
      Else
        m_EmpName = Nothing
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("EmpAddress"))) Then
        m_EmpAddress = CStr(Reader.GetValue(Reader.GetOrdinal("EmpAddress")))
      Else
        m_EmpAddress = Nothing
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("EmpContact"))) Then
        m_EmpContact = CStr(Reader.GetValue(Reader.GetOrdinal("EmpContact")))
      Else
        m_EmpContact = Nothing
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("EmpDesignation"))) Then
        m_EmpDesignation = CStr(Reader.GetValue(Reader.GetOrdinal("EmpDesignation")))
      Else
        m_EmpDesignation = Nothing
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("EmpMailid"))) Then
        m_EmpMailid = CStr(Reader.GetValue(Reader.GetOrdinal("EmpMailid")))
      Else
        m_EmpMailid = Nothing
			End If

      If Not (Reader.IsDBNull(Reader.GetOrdinal("EmpImg"))) Then
        ' CType to Byte() needs the column to come back as a byte array. Any other type throws
        ' InvalidCastException into the general catch.
        m_EmpImg = CType(Reader.GetValue(Reader.GetOrdinal("EmpImg")), Byte())
      Else
        m_EmpImg = Nothing
			End If

    Catch Ex As IndexOutOfRangeException
      ' GetOrdinal signals a missing column with IndexOutOfRangeException. The reader is closed
      ' first, then the caught message is placed in the ApplicationException text.
      Reader.Close()
      Throw New ApplicationException("The Field " + Ex.Message + " does not exist in table " + Table)

    Catch Ex1 As Exception
      ' Any other error also closes the reader before it is rethrown.
      Reader.Close()
      Throw Ex1

    End Try


  End Sub

  'Accessor properties for the fields



    Public Property EmpId() As Integer
      Get

		' Every getter throws once IsAffected is True, even for values loaded before.
		If Not IsAffected Then
	      Return m_EmpId

		
		Else
			Throw New NoCurrentempException()
		End If


      End Get
     Set(ByVal Value As Integer)

		' Every setter applies the same IsAffected check, then refuses the value if
		' ExpressionParams already has an entry under this column's "@param_" key.
		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_EmpId") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("EmpId")
			End If
			' Setting a property again overwrites the same DirtyFields and AssignmentParams keys,
			' so each column stays queued once.
			m_EmpId = Value
			DirtyFields("EmpId") = "EmpId"
			AssignmentParams("@param_EmpId") = Value
		Else
			Throw New NoCurrentempException()
		End If


      End Set
    End Property
    Public Property EmpName() As String
      Get

		If Not IsAffected Then
	      Return m_EmpName

		
		Else
			Throw New NoCurrentempException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_EmpName") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("EmpName")
			End If
			m_EmpName = Value
			DirtyFields("EmpName") = "EmpName"
			AssignmentParams("@param_EmpName") = Value
		Else
			Throw New NoCurrentempException()
		End If


      End Set
    End Property
    Public Property EmpAddress() As String
      Get

		If Not IsAffected Then
	      Return m_EmpAddress

		
		Else
			Throw New NoCurrentempException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_EmpAddress") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("EmpAddress")
			End If
			m_EmpAddress = Value
			DirtyFields("EmpAddress") = "EmpAddress"
			AssignmentParams("@param_EmpAddress") = Value
		Else
			Throw New NoCurrentempException()
		End If


      End Set
    End Property
    Public Property EmpContact() As String
      Get

		If Not IsAffected Then
	      Return m_EmpContact

		
		Else
			Throw New NoCurrentempException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_EmpContact") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("EmpContact")
			End If
			m_EmpContact = Value
			DirtyFields("EmpContact") = "EmpContact"
			AssignmentParams("@param_EmpContact") = Value
		Else
			Throw New NoCurrentempException()
		End If


      End Set
    End Property
    Public Property EmpDesignation() As String
      Get

		If Not IsAffected Then
	      Return m_EmpDesignation

		
		Else
			Throw New NoCurrentempException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_EmpDesignation") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("EmpDesignation")
			End If
			m_EmpDesignation = Value
			DirtyFields("EmpDesignation") = "EmpDesignation"
			AssignmentParams("@param_EmpDesignation") = Value
		Else
			Throw New NoCurrentempException()
		End If


      End Set
    End Property
    Public Property EmpMailid() As String
      Get

		If Not IsAffected Then
	      Return m_EmpMailid

		
		Else
			Throw New NoCurrentempException()
		End If


      End Get
     Set(ByVal Value As String)

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_EmpMailid") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("EmpMailid")
			End If
			m_EmpMailid = Value
			DirtyFields("EmpMailid") = "EmpMailid"
			AssignmentParams("@param_EmpMailid") = Value
		Else
			Throw New NoCurrentempException()
		End If


      End Set
    End Property
    Public Property EmpImg() As Byte()
      Get

		If Not IsAffected Then
	      Return m_EmpImg

		
		Else
			Throw New NoCurrentempException()
		End If


      End Get
     Set(ByVal Value As Byte())

		If Not IsAffected Then

			IF ExpressionParams.ContainsKey("@param_EmpImg") = TRUE  Then
				Throw new Fennoren.ExpressionFoundException("EmpImg")
			End If
			' m_EmpImg holds the caller's array itself, not a copy, so later changes to that
			' array's contents show through the getter.
			m_EmpImg = Value
			DirtyFields("EmpImg") = "EmpImg"
			AssignmentParams("@param_EmpImg") = Value
		Else
			Throw New NoCurrentempException()
		End If


      End Set
    End Property

''' <summary>
''' Queues every key without the IsAffected and ExpressionParams checks the setters make, and
''' without updating the m_ fields, so getters still return the loaded values. Keys are not checked
''' against the property names.
''' </summary>
Public sub SetProperties(PropertyTable As Hashtable)

      	Try

			Dim propertyname As String

			For Each propertyname In PropertyTable.Keys
					DirtyFields(Replace(propertyname.ToString()," ","")) = "" +   Replace(propertyname.ToString()," ","")   + ""
					' Spaces are stripped from both the DirtyFields key and the parameter name. For
					' example, key "Emp Name" gives DirtyFields("EmpName") and
					' AssignmentParams("@param_EmpName").
					AssignmentParams("@param_" + Replace(propertyname.ToString()," ","")) = PropertyTable(propertyname)
			Next


		Catch exp As Exception
		Throw exp
		End Try
	End Sub

''' <summary>
''' Overwrites each value in PropertyTable with the property named by its key with spaces removed,
''' and keeps the original key. For example, "Emp Name" reads EmpName and stores it back under "Emp
''' Name".
''' </summary>
Public sub GetProperties(ByRef PropertyTable As Hashtable)

      	Try


			Dim objType As Type = Me.GetType()
			' The keys are copied first because overwriting an entry while enumerating the same
			' Hashtable's Keys throws InvalidOperationException.
			Dim refParam As Hashtable = new Hashtable()
			Dim propName As String

			For Each propName In PropertyTable.Keys
				refParam.Add(propName,PropertyTable(PropName))
			Next

			For Each propName In refParam.keys

				Dim propInfo As System.Reflection.PropertyInfo
				' The lookup uses the runtime type and is case-sensitive, so "empname" matches
				' nothing.
				propInfo = objType.GetProperty(Replace(propName," ",""))

				If (Not propInfo Is Nothing) Then
					' GetValue invokes the getter, so while IsAffected is True it fails with
					' NoCurrentempException wrapped by reflection.
					PropertyTable(PropName) = propInfo.GetValue(Me,Nothing)
				Else
					' An unmatched key ends the loop after earlier keys have already been
					' overwritten in PropertyTable.
					Throw new Fennoren.PropertyNotFoundException("Property Not Found : "+Replace(propName," ","")+" in type "+MY_TABLENAME,Replace(propName," ",""),MY_TABLENAME)
				End If

			Next

		Catch exp As Exception
		Throw exp
		End Try
	End Sub


End Class
