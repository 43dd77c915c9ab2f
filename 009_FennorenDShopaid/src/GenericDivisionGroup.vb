Imports System.Reflection
''' <summary>
''' Generated Wrapper for the dbo.DivisionGroup table of DShop DB
''' </summary>
''' <remarks>
''' Do not alter the contents of this file,
''' edit the custom file which inherits from this file instead
''' </remarks>

<Serializable()> _
Public MustInherit Class GenericDivisionGroup

  Inherits GenericWrapper

  ''' <summary>
  ''' Same column pattern as the other wrappers. SetProperties and GetProperties also let callers
  ''' move values by name through a Hashtable.
  ''' </summary>
  Private m_DivisionGroupCode As Int32

  Private m_DivisionGroupName As String

  Private m_Abbreviation As String

  Private m_CreationDate As System.DateTime

  Private m_ModifiedDate As System.DateTime

  Private m_CreatedbyUser As String

  Private m_ModifiedbyUser As String

  Private m_isActive As Boolean

  ''' <summary>
  ''' Property accessor for DivisionGroupCode of DivisionGroup
  ''' </summary>
  Public Property DivisionGroupCode() As Int32
    Get
      ' Reads succeed only while IsAffected is False. Otherwise they throw
      ' NoCurrentDivisionGroupException.
      If Not IsAffected Then Return m_DivisionGroupCode
      Throw New NoCurrentDivisionGroupException
    End Get
    Set(ByVal Value As Int32)
      If Not IsAffected Then

        ' Rejects a plain value for a column that already has an expression. The check comes
        ' first, so nothing is changed when it throws.
        If ExpressionParams.ContainsKey("@param_DivisionGroupCode") Then
          Throw New ExpressionFoundException("DivisionGroupCode")
        End If

        m_DivisionGroupCode = Value
        ' Assigning the same property again overwrites this entry rather than adding a second one.
        DirtyFields("DivisionGroupCode") = "DivisionGroupCode"
        AssignmentParams("@param_DivisionGroupCode") = Value
      Else
        Throw New NoCurrentDivisionGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for DivisionGroupName of DivisionGroup
  ''' </summary>
  Public Property DivisionGroupName() As String
    Get
      If Not IsAffected Then Return m_DivisionGroupName
      Throw New NoCurrentDivisionGroupException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_DivisionGroupName") Then
          Throw New ExpressionFoundException("DivisionGroupName")
        End If

        m_DivisionGroupName = Value
        DirtyFields("DivisionGroupName") = "DivisionGroupName"
        AssignmentParams("@param_DivisionGroupName") = Value
      Else
        Throw New NoCurrentDivisionGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for Abbreviation of DivisionGroup
  ''' </summary>
  Public Property Abbreviation() As String
    Get
      If Not IsAffected Then Return m_Abbreviation
      Throw New NoCurrentDivisionGroupException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_Abbreviation") Then
          Throw New ExpressionFoundException("Abbreviation")
        End If

        m_Abbreviation = Value
        DirtyFields("Abbreviation") = "Abbreviation"
        AssignmentParams("@param_Abbreviation") = Value
      Else
        Throw New NoCurrentDivisionGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for CreationDate of DivisionGroup
  ''' </summary>
  Public Property CreationDate() As System.DateTime
    Get
      If Not IsAffected Then Return m_CreationDate
      Throw New NoCurrentDivisionGroupException
    End Get
    Set(ByVal Value As System.DateTime)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_CreationDate") Then
          Throw New ExpressionFoundException("CreationDate")
        End If

        m_CreationDate = Value
        DirtyFields("CreationDate") = "CreationDate"
        AssignmentParams("@param_CreationDate") = Value
      Else
        Throw New NoCurrentDivisionGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for ModifiedDate of DivisionGroup
  ''' </summary>
  Public Property ModifiedDate() As System.DateTime
    Get
      If Not IsAffected Then Return m_ModifiedDate
      Throw New NoCurrentDivisionGroupException
    End Get
    Set(ByVal Value As System.DateTime)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
          Throw New ExpressionFoundException("ModifiedDate")
        End If

        m_ModifiedDate = Value
        DirtyFields("ModifiedDate") = "ModifiedDate"
        AssignmentParams("@param_ModifiedDate") = Value
      Else
        Throw New NoCurrentDivisionGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for CreatedbyUser of DivisionGroup
  ''' </summary>
  Public Property CreatedbyUser() As String
    Get
      If Not IsAffected Then Return m_CreatedbyUser
      Throw New NoCurrentDivisionGroupException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
          Throw New ExpressionFoundException("CreatedbyUser")
        End If

        m_CreatedbyUser = Value
        DirtyFields("CreatedbyUser") = "CreatedbyUser"
        AssignmentParams("@param_CreatedbyUser") = Value
      Else
        Throw New NoCurrentDivisionGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for ModifiedbyUser of DivisionGroup
  ''' </summary>
  Public Property ModifiedbyUser() As String
    Get
      If Not IsAffected Then Return m_ModifiedbyUser
      Throw New NoCurrentDivisionGroupException
    End Get
    Set(ByVal Value As String)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
          Throw New ExpressionFoundException("ModifiedbyUser")
        End If

        m_ModifiedbyUser = Value
        DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
        AssignmentParams("@param_ModifiedbyUser") = Value
      Else
        Throw New NoCurrentDivisionGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Property accessor for isActive of DivisionGroup
  ''' </summary>
  Public Property isActive() As Boolean
    Get
      If Not IsAffected Then Return m_isActive
      Throw New NoCurrentDivisionGroupException
    End Get
    Set(ByVal Value As Boolean)
      If Not IsAffected Then

        If ExpressionParams.ContainsKey("@param_isActive") Then
          Throw New ExpressionFoundException("isActive")
        End If

        m_isActive = Value
        DirtyFields("isActive") = "isActive"
        AssignmentParams("@param_isActive") = Value
      Else
        Throw New NoCurrentDivisionGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Constructor that creates a new DivisionGroup object, to be inserted into the table
  ''' </summary>
  ''' <param name="Connection">Connection to the database to which this table belongs</param>
  ''' <param name="Transaction">Transaction to which this object will be bound.
  ''' This is an optional argument, and can be passed as Nothing in VB.NET or NULL in 
  ''' C++/C#, if a transaction is not desired</param>
  Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    ' Set after the base constructor has returned, so the base constructor runs before Table is
    ' "DivisionGroup".
    Table = "DivisionGroup"


  End Sub

  ''' <summary>
  ''' Constructor that creates an existing DivisionGroup object,
  ''' </summary>
  ''' <param name="Condition">Condition that specifies a single DivisionGroup object</param>
  ''' <param name="Connection">Connection to the database to which this table belongs</param>
  ''' <param name="Transaction">Transaction to which this object will be bound.
  ''' This is an optional argument, and can be passed as Nothing in VB.NET or NULL in 
  ''' C++/C#, if a transaction is not desired</param>
  ''' <param name="IsLockRequired">Used to specify that the database record this object represents should be locked. 
  ''' Should be used when the record is expected to be updated. This is an optional argument, if not passed, it will
  ''' default to false</param>
  Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "DivisionGroup"


  End Sub

  ''' <summary>
  ''' Loads one row into the fields without marking anything dirty. A column missing from the reader
  ''' makes GetOrdinal throw IndexOutOfRangeException.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
    Try

      If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupCode")) Then m_DivisionGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("DivisionGroupCode")), Int32)
      If Not Reader.IsDBNull(Reader.GetOrdinal("DivisionGroupName")) Then m_DivisionGroupName = CType(Reader.GetValue(Reader.GetOrdinal("DivisionGroupName")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")), String)
      ' A DBNull date leaves the DateTime field unchanged: DateTime.MinValue on a fresh object,
      ' never Nothing.
      If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), System.DateTime)
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), System.DateTime)
      If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
      If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)

    Catch ex As Exception

      ' Fields read before the failing column already hold the new row's values when this
      ' propagates.
      Throw ex

    End Try
  End Sub

  ''' <summary>
  ''' Set properties to the DivisionGroup object using the hashtable passed into the function
  ''' </summary>
  ''' <param name="PropertyTable">Hashtable that contains set of properties as key value pairs </param>
  Public Sub SetProperties(ByVal PropertyTable As Hashtable)

    Dim Key As String

    Try
      ' Writes straight into DirtyFields and AssignmentParams, bypassing the property setters.
      ' There is no IsAffected or ExpressionParams check, and the m_ fields are not updated, so
      ' the getters still return the old values. An empty table changes nothing.
      For Each Key In PropertyTable.Keys

        DirtyFields(Key) = "" & Key & ""
        ' Spaces are removed only from the parameter name. Key "Division Group Name" gives
        ' DirtyFields("Division Group Name") but "@param_DivisionGroupName". Values are stored as
        ' given, with no type conversion.
        AssignmentParams("@param_" & Replace(Key.ToString(), " ", "")) = PropertyTable.Item(Key)

      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Gets the properties of this object as a key value pair in the hashtable passed into the method
  ''' </summary>
  ''' <param name="PropertyTable">Hashtable passed by reference to which the object can add its properties.</param>
  Public Sub GetProperties(ByRef PropertyTable As Hashtable)

    Dim Key As String
    Dim Property_ As PropertyInfo
    Dim MyType As [Type]
    Dim SortedList As New Hashtable

    Try
      ' GetType returns the runtime type, so properties declared in a derived class can be found
      ' by key as well.
      MyType = Me.GetType()

      ' Create a Sorted List from the hashtable if keys
      For Each Key In PropertyTable.Keys

        ' The keys are copied first because assigning PropertyTable.Item while looping over
        ' PropertyTable.Keys would make the enumerator throw InvalidOperationException. The copy
        ' is a Hashtable, so keys are visited in no fixed order.
        SortedList.Add(Key, PropertyTable.Item(Key))

      Next

      'For each key in the property table 
      For Each Key In SortedList.Keys

        'find out if the key is a valid property
        Property_ = MyType.GetProperty(Replace(Key, " ", ""))

        ' Lookup is by case-sensitive public property name after removing spaces: "is Active"
        ' finds isActive, "IsActive" does not. Only keys already in the table are filled, and
        ' their passed-in values are replaced.
        If Not Property_ Is Nothing Then

          ' If it is, then set the value of the property to the hashtable 
          PropertyTable.Item(Key) = Property_.GetValue(Me, Nothing)

        Else

          ' Raise exception that the property was not found
          Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type DivisionGroup", Replace(Key, " ", ""), "DivisionGroup")

        End If

      Next

    Catch ex As Exception

      ' An unknown key, or a getter throwing because IsAffected is set, stops the loop. Keys
      ' handled before it already hold new values in the caller's table.
      Throw ex

    End Try

  End Sub

End Class
