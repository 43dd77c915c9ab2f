Imports System.Data
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericUserGroup
  Inherits GenericWrapper

  ''' <summary>
  ''' Backing fields hold the last loaded or assigned values. Within this class only the properties
  ''' and SetFieldValuesToFieldMembers touch them, and loading fills them without touching
  ''' DirtyFields or AssignmentParams.
  ''' </summary>
  Private m_Groupname As String
  Private m_Grouppermissions As String
  Private m_Modules As String
  Private m_Disablegroup As Boolean
  Private m_Facpermissions As String

  Public Property Groupname() As String
    Get
      ' Reads and writes throw NoCurrentUserGroupException whenever IsAffected is true.
      If Not IsAffected Then
        Return m_Groupname
      Else
        Throw New NoCurrentUserGroupException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        ' This check runs before any state changes, so a throw here leaves the field, DirtyFields
        ' and AssignmentParams untouched. A column that already has an expression under the same
        ' "@param_" key cannot also take a plain value.
        If ExpressionParams.ContainsKey("@param_Groupname") Then
          Throw New ExpressionFoundException("Groupname")
        End If
        m_Groupname = Value
        ' DirtyFields is keyed by the name itself, so setting the property twice leaves one entry,
        ' and the later AssignmentParams write replaces the earlier value.
        DirtyFields("Groupname") = "Groupname"
        AssignmentParams("@param_Groupname") = Value
      Else
        Throw New NoCurrentUserGroupException
      End If

    End Set
  End Property

  Public Property Grouppermissions() As String
    Get
      If Not IsAffected Then
        Return m_Grouppermissions
      Else
        Throw New NoCurrentUserGroupException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Grouppermissions") Then
          Throw New ExpressionFoundException("Grouppermissions")
        End If
        m_Grouppermissions = Value
        DirtyFields("Grouppermissions") = "Grouppermissions"
        AssignmentParams("@param_Grouppermissions") = Value
      Else
        Throw New NoCurrentUserGroupException
      End If

    End Set
  End Property

  Public Property Modules() As String
    Get
      If Not IsAffected Then
        Return m_Modules
      Else
        Throw New NoCurrentUserGroupException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Modules") Then
          Throw New ExpressionFoundException("Modules")
        End If
        m_Modules = Value
        DirtyFields("Modules") = "Modules"
        AssignmentParams("@param_Modules") = Value
      Else
        Throw New NoCurrentUserGroupException
      End If

    End Set
  End Property

  ''' <summary>
  ''' If no non-null value has been loaded or assigned, this returns Boolean's default of False.
  ''' </summary>
  Public Property Disablegroup() As Boolean
    Get
      If Not IsAffected Then
        Return m_Disablegroup
      Else
        Throw New NoCurrentUserGroupException
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Disablegroup") Then
          Throw New ExpressionFoundException("Disablegroup")
        End If
        m_Disablegroup = Value
        DirtyFields("Disablegroup") = "Disablegroup"
        AssignmentParams("@param_Disablegroup") = Value
      Else
        Throw New NoCurrentUserGroupException
      End If

    End Set
  End Property

  Public Property Facpermissions() As String
    Get
      If Not IsAffected Then
        Return m_Facpermissions
      Else
        Throw New NoCurrentUserGroupException
      End If
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then
        If ExpressionParams.ContainsKey("@param_Facpermissions") Then
          Throw New ExpressionFoundException("Facpermissions")
        End If
        m_Facpermissions = Value
        DirtyFields("Facpermissions") = "Facpermissions"
        AssignmentParams("@param_Facpermissions") = Value
      Else
        Throw New NoCurrentUserGroupException
      End If

    End Set
  End Property

  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)
    ' Both constructors set Table to "Groups" after the base call, and the error message in
    ' SetFieldValuesToFieldMembers reports this name.
    Me.Table = "Groups"

  End Sub

  ''' <summary>
  ''' Unlike the authentication record, this constructor offers no lock option and always passes
  ''' False for it.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    ' Condition is passed to the base constructor unchanged; this class does not inspect it.
    MyBase.New(Condition, Connection, Transaction, False)
    Me.Table = "Groups"

  End Sub


  ''' <summary>
  ''' Loaded values are not marked dirty. A NULL column keeps the member's prior value, so
  ''' Disablegroup stays False unless a non-null value is read.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    ' The five columns are read by name, so their order in the query does not matter, but every
    ' one of them must be present in the result.
    Try
      If Not Reader.IsDBNull(Reader.GetOrdinal("Groupname")) Then
        m_Groupname = CType(Reader.GetValue(Reader.GetOrdinal("Groupname")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Grouppermissions")) Then
        m_Grouppermissions = CType(Reader.GetValue(Reader.GetOrdinal("Grouppermissions")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Modules")) Then
        m_Modules = CType(Reader.GetValue(Reader.GetOrdinal("Modules")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Disablegroup")) Then
        ' CType on the boxed value converts numeric columns too, so a stored 1 gives True and 0
        ' gives False.
        m_Disablegroup = CType(Reader.GetValue(Reader.GetOrdinal("Disablegroup")), Boolean)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Facpermissions")) Then
        m_Facpermissions = CType(Reader.GetValue(Reader.GetOrdinal("Facpermissions")), String)
      End If
    Catch ex As System.IndexOutOfRangeException
      ' On either failure the reader is closed before the exception leaves. On success it stays
      ' open for the caller.
      Reader.Close()
      Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
    Catch ex As System.Exception
      Reader.Close()
      Throw ex
    End Try
  End Sub
End Class
