' Maps one ProductGroup row onto typed members in the same way as the enquiry wrapper. Each
' property is guarded by IsAffected and ExpressionParams, and each change is recorded in
' DirtyFields and AssignmentParams. SetFieldValuesToFieldMembers fills the fields from a reader.
' SetProperties and GetProperties add bulk access through a Hashtable whose keys are property
' names, possibly containing spaces. SetProperties writes values straight into the change
' tracking, while GetProperties fills the caller's table by reflection from the current property
' values.
Imports System.Data.SqlClient
Imports System.Reflection
Imports Fennoren

<Serializable()> Public MustInherit Class GenericProductGroup
  Inherits Fennoren.GenericWrapper

  ''' <summary>
  ''' Backing fields named after the ProductGroup columns. isActive defaults to False and the
  ''' Integer codes to 0 until set or loaded.
  ''' </summary>
  Private m_ProductGroupCode As Integer
  Private m_ProductGroupName As String
  Private m_CreationDate As Date
  Private m_ModifiedDate As Date
  Private m_CreatedbyUser As String
  Private m_ModifiedbyUser As String
  Private m_isActive As Boolean
  Private m_OldCode As Integer

  Public Property ProductGroupCode() As Integer
    Get
      If Me.IsAffected = False Then
        Return m_ProductGroupCode
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ProductGroupCode") = True Then
          Throw New ExpressionFoundException("ProductGroupCode")
        End If
        Me.m_ProductGroupCode = Value
        Me.DirtyFields("ProductGroupCode") = "ProductGroupCode"
        Me.AssignmentParams("@param_ProductGroupCode") = Value
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Set
  End Property

  Public Property ProductGroupName() As String
    Get
      If Me.IsAffected = False Then
        Return m_ProductGroupName
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ProductGroupName") = True Then
          Throw New ExpressionFoundException("ProductGroupName")
        End If
        Me.m_ProductGroupName = Value
        Me.DirtyFields("ProductGroupName") = "ProductGroupName"
        Me.AssignmentParams("@param_ProductGroupName") = Value
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Set
  End Property

  Public Property CreationDate() As Date
    Get
      If Me.IsAffected = False Then
        Return m_CreationDate
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Get
    Set(ByVal Value As Date)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_CreationDate") = True Then
          Throw New ExpressionFoundException("CreationDate")
        End If
        Me.m_CreationDate = Value
        Me.DirtyFields("CreationDate") = "CreationDate"
        Me.AssignmentParams("@param_CreationDate") = Value
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Set
  End Property

  Public Property ModifiedDate() As Date
    Get
      If Me.IsAffected = False Then
        Return m_ModifiedDate
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Get
    Set(ByVal Value As Date)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") = True Then
          Throw New ExpressionFoundException("ModifiedDate")
        End If
        Me.m_ModifiedDate = Value
        Me.DirtyFields("ModifiedDate") = "ModifiedDate"
        Me.AssignmentParams("@param_ModifiedDate") = Value
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Set
  End Property

  Public Property CreatedbyUser() As String
    Get
      If Me.IsAffected = False Then
        Return m_CreatedbyUser
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") = True Then
          Throw New ExpressionFoundException("CreatedbyUser")
        End If
        Me.m_CreatedbyUser = Value
        Me.DirtyFields("CreatedbyUser") = "CreatedbyUser"
        Me.AssignmentParams("@param_CreatedbyUser") = Value
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Set
  End Property

  Public Property ModifiedbyUser() As String
    Get
      If Me.IsAffected = False Then
        Return m_ModifiedbyUser
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Get
    Set(ByVal Value As String)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") = True Then
          Throw New ExpressionFoundException("ModifiedbyUser")
        End If
        Me.m_ModifiedbyUser = Value
        Me.DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
        Me.AssignmentParams("@param_ModifiedbyUser") = Value
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' The name starts in lowercase. GetProperties finds properties with the default reflection
  ''' lookup, which is case-sensitive, so a key must read "isActive" or "is Active" to reach it.
  ''' </summary>
  Public Property isActive() As Boolean
    Get
      If Me.IsAffected = False Then
        Return m_isActive
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Get
    Set(ByVal Value As Boolean)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_isActive") = True Then
          Throw New ExpressionFoundException("isActive")
        End If
        Me.m_isActive = Value
        Me.DirtyFields("isActive") = "isActive"
        Me.AssignmentParams("@param_isActive") = Value
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' OldCode is stored like any other column; nothing in this class ties it to ProductGroupCode.
  ''' </summary>
  Public Property OldCode() As Integer
    Get
      If Me.IsAffected = False Then
        Return m_OldCode
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Get
    Set(ByVal Value As Integer)
      If Me.IsAffected = False Then
        If Me.ExpressionParams.ContainsKey("@param_OldCode") = True Then
          Throw New ExpressionFoundException("OldCode")
        End If
        Me.m_OldCode = Value
        Me.DirtyFields("OldCode") = "OldCode"
        Me.AssignmentParams("@param_OldCode") = Value
      Else
        Throw New NoCurrentProductGroupException
      End If
    End Set
  End Property

  ''' <summary>
  ''' Table is set to "ProductGroup" after base construction and appears in the missing-column error
  ''' below.
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Me.Table = "ProductGroup"
  End Sub

  Protected Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Me.Table = "ProductGroup"
  End Sub


  ''' <summary>
  ''' Reads each column by name from the reader's current row. NULL columns leave their field
  ''' unchanged, and on any failure the reader is closed before the exception propagates.
  ''' </summary>
  Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Try
      If Reader.IsDBNull(Reader.GetOrdinal("ProductGroupCode")) = False Then
        Me.m_ProductGroupCode = CType(Reader.GetValue(Reader.GetOrdinal("ProductGroupCode")), Integer)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("ProductGroupName")) = False Then
        Me.m_ProductGroupName = CType(Reader.GetValue(Reader.GetOrdinal("ProductGroupName")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) = False Then
        Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) = False Then
        Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) = False Then
        Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) = False Then
        Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("isActive")) = False Then
        Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
      End If
      If Reader.IsDBNull(Reader.GetOrdinal("OldCode")) = False Then
        Me.m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), Integer)
      End If
    Catch oFieldEx As IndexOutOfRangeException
      ' Fields copied before the failing column keep their new values.
      Reader.Close()
      Throw New ApplicationException("The Field " & oFieldEx.Message & " does not exist in table " & Me.Table)
    Catch oEx As Exception
      Reader.Close()
      Throw oEx
    End Try
  End Sub

  ''' <summary>
  ''' Unlike the property setters, this path checks neither IsAffected nor ExpressionParams and does
  ''' not update the m_ fields, so getters still return the earlier values. Any key is accepted,
  ''' whether or not it names a property. Keys such as "Group Name" and "GroupName" collapse to one
  ''' entry, and whichever the Hashtable enumerates last wins. An empty table changes nothing.
  ''' </summary>
  Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
    Dim PropertyName As String

    Try
      For Each PropertyName In PropertyTable.Keys
        ' DirtyFields drops the key's spaces, as the parameter name does.
        Me.DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" & Replace(PropertyName.ToString, " ", "") & ""
        ' Spaces are removed for the parameter name too. For example, "Product Group Name"
        ' becomes "@param_ProductGroupName".
        Me.AssignmentParams("@param_" + Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
      Next
    Catch oEx As Exception
      Throw oEx
    End Try
  End Sub


  ''' <summary>
  ''' Treats the caller's keys as requests: each value is replaced by the current value of the
  ''' property whose name is the key without spaces. For example, a table holding "Product Group
  ''' Name" comes back with that same key mapped to the current ProductGroupName.
  ''' </summary>
  Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
    Dim PropertyName As String
    Dim PropertyValue As Object
    Dim currentPropertyTable As Hashtable
    Dim Type As System.Type = Me.GetType

    ' The keys are copied first because writing to PropertyTable while enumerating its own Keys
    ' would invalidate the enumerator and throw InvalidOperationException.
    currentPropertyTable = New Hashtable

    Try
      For Each PropertyName In PropertyTable.Keys
        currentPropertyTable.Add(PropertyName, PropertyTable(PropertyName))
      Next
      For Each PropertyName In currentPropertyTable.Keys
        ' Me.GetType gives the runtime subclass, so public properties that a subclass adds are
        ' found too.
        Dim oInfo As PropertyInfo = Type.GetProperty(Replace(PropertyName, " ", ""))
        If oInfo IsNot Nothing Then
          ' If a getter throws, such as NoCurrentProductGroupException when IsAffected is True,
          ' reflection delivers the exception to the caller wrapped in a
          ' TargetInvocationException.
          PropertyTable(PropertyName) = oInfo.GetValue(Me, Nothing)
        Else
          ' Values already written for earlier keys stay in PropertyTable when this is thrown, and
          ' which keys came earlier follows Hashtable enumeration order.
          Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type ProductGroup", Replace(PropertyName, " ", ""), "ProductGroup")
        End If
      Next
    Catch oEx As Exception
      Throw oEx
    End Try
  End Sub
End Class
