Option Strict Off
Imports Fennoren
Imports System.Data
Imports Fennoren.Shopaid.Exceptions
Imports System.Reflection
''' <small> Represents the fundamental transaction of which all other transactions are  derivatives. All financial transactions involving a flow of cash, stock or any other  medium that requires tracking under a voucher form a part of the data set represented  in this table </small>
<Serializable()> Public MustInherit Class GenericTTrans
    Inherits GenericWrapper


#Region "   Field Members    "
  ''' <summary> BProductCode Field Member </summary>
    Private m_BProductCode As Integer
  ''' <summary> BProductName Field Member </summary>
    Private m_BProductName As String
  ''' <summary> Strength Field Member </summary>
    Private m_Strength As String
  ''' <summary> UnitDescription Field Member </summary>
    Private m_UnitDescription As String
  ''' <summary> BulkDescription Field Member </summary>
    Private m_BulkDescription As String
  ''' <summary> ManufacturerCode Field Member </summary>
    Private m_ManufacturerCode As Integer
  ''' <summary> MRP Field Member </summary>
    Private m_MRP As Double
  ''' <summary> Ref1 Field Member </summary>
    Private m_Ref1 As String
  ''' <summary> Ref2 Field Member </summary>
    Private m_Ref2 As String
  ''' <summary> CreationDate Field Member </summary>
    Private m_CreationDate As Date
  ''' <summary> ModifiedDate Field Member </summary>
    Private m_ModifiedDate As Date
#End Region


#Region "   Field Properties    "
  '''  <small> Represents the code of the Branded Product </small> 
    Public Property BProductCode() As Integer
      Get
        ' Every getter and setter in this class refuses to work while IsAffected is set, so no
        ' stale member value is ever read or written in that state.
        If Not IsAffected Then
          Return m_BProductCode
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not IsAffected Then
          ' A field already bound to an expression cannot also take a literal value. The check
          ' runs before anything is changed, so a rejected set leaves the member, DirtyFields
          ' and AssignmentParams as they were.
          If ExpressionParams.ContainsKey("@param_BProductCode") Then
            Throw New ExpressionFoundException("BProductCode")
          Else
            m_BProductCode = Value
            ' Both entries are keyed by field name, so setting a field twice before saving keeps
            ' only the last value.
            DirtyFields.Item("BProductCode") = "BProductCode"
            AssignmentParams.Item("@param_BProductCode") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> Represents the name of the Branded Product </small> 
    Public Property BProductName() As String
      Get
        If Not IsAffected Then
          Return m_BProductName
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_BProductName") Then
            Throw New ExpressionFoundException("BProductName")
          Else
            m_BProductName = Value
            DirtyFields.Item("BProductName") = "BProductName"
            AssignmentParams.Item("@param_BProductName") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> Represents the Strength of the product </small> 
    Public Property Strength() As String
      Get
        If Not IsAffected Then
          Return m_Strength
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_Strength") Then
            Throw New ExpressionFoundException("Strength")
          Else
            m_Strength = Value
            DirtyFields.Item("Strength") = "Strength"
            AssignmentParams.Item("@param_Strength") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> [This is part of the unit hiearchy wherein unit description is the smallest entity in the single unit hiearchy].Represents a suitable description of the smallest level of units </small> 
    Public Property UnitDescription() As String
      Get
        If Not IsAffected Then
          Return m_UnitDescription
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_UnitDescription") Then
            Throw New ExpressionFoundException("UnitDescription")
          Else
            m_UnitDescription = Value
            DirtyFields.Item("UnitDescription") = "UnitDescription"
            AssignmentParams.Item("@param_UnitDescription") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> [This is part of the unit hiearchy wherein bulk description is the entity higher than the unit description in the double unit hierachy ].Represents a suitable description of the higher level of units.Multiply the quantities in this form to get an idea of the total quantities in the smallest form </small> 
    Public Property BulkDescription() As String
      Get
        If Not IsAffected Then
          Return m_BulkDescription
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_BulkDescription") Then
            Throw New ExpressionFoundException("BulkDescription")
          Else
            m_BulkDescription = Value
            DirtyFields.Item("BulkDescription") = "BulkDescription"
            AssignmentParams.Item("@param_BulkDescription") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> Represents the manufacturer of the drug </small>  <foreignkey Name="Tmanufacturer">Manufacturer</foreignkey> 
    Public Property ManufacturerCode() As Integer
      Get
        If Not IsAffected Then
          Return m_ManufacturerCode
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_ManufacturerCode") Then
            Throw New ExpressionFoundException("ManufacturerCode")
          Else
            m_ManufacturerCode = Value
            DirtyFields.Item("ManufacturerCode") = "ManufacturerCode"
            AssignmentParams.Item("@param_ManufacturerCode") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  ''' <summary>  Represents the Maximum Retail Price  </summary>
    Public Property MRP() As Double
      Get
        If Not IsAffected Then
          Return m_MRP
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As Double)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_MRP") Then
            Throw New ExpressionFoundException("MRP")
          Else
            m_MRP = Value
            DirtyFields.Item("MRP") = "MRP"
            AssignmentParams.Item("@param_MRP") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> Represents a reference notation </small> 
    Public Property Ref1() As String
      Get
        If Not IsAffected Then
          Return m_Ref1
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_Ref1") Then
            Throw New ExpressionFoundException("Ref1")
          Else
            m_Ref1 = Value
            DirtyFields.Item("Ref1") = "Ref1"
            AssignmentParams.Item("@param_Ref1") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> Represents a reference notation </small> 
    Public Property Ref2() As String
      Get
        If Not IsAffected Then
          Return m_Ref2
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_Ref2") Then
            Throw New ExpressionFoundException("Ref2")
          Else
            m_Ref2 = Value
            DirtyFields.Item("Ref2") = "Ref2"
            AssignmentParams.Item("@param_Ref2") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> Represents the date of creation of the record </small> 
    Public Property CreationDate() As Date
      Get
        If Not IsAffected Then
          Return m_CreationDate
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_CreationDate") Then
            Throw New ExpressionFoundException("CreationDate")
          Else
            m_CreationDate = Value
            DirtyFields.Item("CreationDate") = "CreationDate"
            AssignmentParams.Item("@param_CreationDate") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
  '''  <small> Represents the date of modification of the record </small> 
    Public Property ModifiedDate() As Date
      Get
        If Not IsAffected Then
          Return m_ModifiedDate
        Else
          Throw New NoCurrentTTransException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
            Throw New ExpressionFoundException("ModifiedDate")
          Else
            m_ModifiedDate = Value
            DirtyFields.Item("ModifiedDate") = "ModifiedDate"
            AssignmentParams.Item("@param_ModifiedDate") = Value
          End If
        Else
          Throw New NoCurrentTTransException()
        End If
      End Set
    End Property
#End Region


#Region "   Constructors     "
  ''' <summary>   Instantiates a new Generic Wrapper object </summary>
  ''' <param name="Connection">The connection object used for connecting to the database</param>
  ''' <param name="Transaction">The transaction object used for providing a transaction, if any</param>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    ' Table is assigned only after the base constructor returns. Anything the base constructor
    ' does runs before Table holds "TTrans".
    MyBase.New(Connection, Transaction)
    Table = "TTrans"
  End Sub
  ''' <summary>   Instantiates a new Generic Wrapper object </summary>
  ''' <param name="Condition">The condition which can be used while refreshing the record to get the desired record </param>
  ''' <param name="Connection">The connection object used for connecting to the database</param>
  ''' <param name="Transaction">The transaction object used for providing a transaction, if any</param>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' The condition and lock flag are passed on unchanged. Table is set to "TTrans" only once
    ' the base constructor has finished.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "TTrans"
  End Sub
#End Region


#Region"   Wrapper Methods    "
  '"''''''''''''''''''''''''''''''''''''''''''''''"
  '   SetFieldValuesToFieldMembers
  '"''''''''''''''''''''''''''''''''''''''''''''''"

  ''' <summary>This will populate the appropriate values from the IDataReader to the field Mmbers  </summary>
  ''' <param name="Reader">The Reader that which is to be closed after the method is finished with  </param>
  Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    Try
      ' A NULL column leaves the member as it was: the value from an earlier load, or the type
      ' default on a new object (0, Nothing or 1/1/0001). A NULL is never copied in as an empty
      ' value.
      If Not Reader.IsDBNull(Reader.GetOrdinal("BProductCode")) Then
        ' Under Option Strict Off, CType converts a boxed number of another type, such as a
        ' 64-bit or decimal column. A value outside the Integer range raises OverflowException,
        ' which reaches the general handler below.
        m_BProductCode = CType(Reader.GetValue(Reader.GetOrdinal("BProductCode")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BProductName")) Then
        m_BProductName = CType(Reader.GetValue(Reader.GetOrdinal("BProductName")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Strength")) Then
        m_Strength = CType(Reader.GetValue(Reader.GetOrdinal("Strength")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("UnitDescription")) Then
        m_UnitDescription = CType(Reader.GetValue(Reader.GetOrdinal("UnitDescription")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("BulkDescription")) Then
        m_BulkDescription = CType(Reader.GetValue(Reader.GetOrdinal("BulkDescription")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ManufacturerCode")) Then
        m_ManufacturerCode = CType(Reader.GetValue(Reader.GetOrdinal("ManufacturerCode")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("MRP")) Then
        m_MRP = CType(Reader.GetValue(Reader.GetOrdinal("MRP")), Double)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Ref1")) Then
        m_Ref1 = CType(Reader.GetValue(Reader.GetOrdinal("Ref1")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Ref2")) Then
        m_Ref2 = CType(Reader.GetValue(Reader.GetOrdinal("Ref2")), String)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
        m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), Date)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
        m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), Date)
      End If
    Catch exIdxOutOfBnd As IndexOutOfRangeException
      ' The reader is closed only when loading fails. On success it is left open for the caller.
      Reader.Close()
      Throw New ApplicationException("The Field " & exIdxOutOfBnd.Message & " does not exist in table " & Table)
    Catch ex As Exception
      Reader.Close()
      Throw ex
    End Try

  End Sub

  ''' <summary> This Sets the Values of the Fields to that of the Correspnding Field Members </summary>
  ''' <param name="PropertyTable">The Lookup dictionary for setting the properties from the Field Members. Format of the Dictionary will be Key - FieldName ; Value - FieldMember Value </param>
  ''' <example>This Sets the FieldNames as mentioned in the PropertyTable.Key with the values from FieldMembers. Keys which do not correpond to any field names are gracefully ignored.
  ''' <code>
  '''  Dim intVal as Integer, dblVal as Double, strVal as String
  '''  Dim objPropertyTable as new Hashtable()
  '''  Call GetProperties(ref objPropertyTable) 
  '''  intVal = cint(objPropertyTable ("MyIntField"))
  '''  dblVal = cint(objPropertyTable ("MyDoubleField"))
  '''  strVal = cint(objPropertyTable ("MyStringField"))
  ''' </code>
  ''' or More simply :
  '''  <code>
  '''  Dim objPropertyTable as new Hashtable()
  '''  Call GetProperties(objPropertyTable) 
  '''  intVal = cint(objPropertyTable ("MyIntField"))
  '''  dblVal = cint(objPropertyTable ("MyDoubleField"))
  '''  strVal = cint(objPropertyTable ("MyStringField"))
  '''  </code></example>
  '''  <exception cref="ApplicationException">Thrown when the field does not exist in the table  </exception>
  Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
    ' Marks every key as changed and queues its value as a parameter, without touching the field
    ' members. Getters keep returning the old values until the record is loaded again. Unlike
    ' the property setters, this does not check IsAffected or ExpressionParams, and it does not
    ' check that the key names a real field.
    Dim strKey As String
    Try
      For Each strKey In PropertyTable.Keys
        ' DirtyFields and the parameter name both drop the key's spaces. For example, "Ref 1"
        ' is marked dirty as "Ref1" and queued as "@param_Ref1".
        DirtyFields.Item(Replace(strKey.ToString, " ", "")) = "" & Replace(strKey.ToString, " ", "") & ""
        AssignmentParams.Item("@param_" & Replace(strKey.ToString, " ", "")) = PropertyTable(strKey)
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub


  ''' <summary> GetFieldValuesFromFieldMembers  </summary>
  ''' <param name="PropertyTable">The Lookup dictionary for getting the properties from the Field Members. Format of the Dictionary will be Key - FieldName ; Value - FieldMember Value </param>
  ''' <example>This Sets the FieldNames as mentioned in the PropertyTable.Key with the values from FieldMembers. Keys which do not correpond to any field names are gracefully ignored.
  ''' <code>
  '''  Dim intVal as Integer, dblVal as Double, strVal as String
  '''  Dim objPropertyTable as new Hashtable()
  '''  objPropertyTable.Add("MyIntField",intVal)
  '''  objPropertyTable.Add("MyDoubleField",dblVal)
  '''  objPropertyTable.Add("MyStringField",strVal)
  '''  Call GetProperties(ref objPropertyTable) 
  '''  intVal = cint(objPropertyTable ("MyIntField"))
  '''  dblVal = cint(objPropertyTable ("MyDoubleField"))
  '''  strVal = cint(objPropertyTable ("MyStringField"))
  ''' </code></example>
  '''  <exception cref="PropertyNotFoundException">Thrown when the field does not exist in the table  </exception>
  Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
    ' Fills each existing key of PropertyTable with the current value of the property of that
    ' name. The caller chooses the keys, and the values passed in are ignored and replaced.
    Dim strKey As String, objPropertyInfo As PropertyInfo
    Dim htblNewProperties As New Hashtable, objType As Type

    Try

      objType = Me.GetType()

      For Each strKey In PropertyTable.Keys
        htblNewProperties.Add(strKey, PropertyTable(strKey))
      Next

      ' The keys are copied into a second table first because the loop below writes into
      ' PropertyTable. Changing a Hashtable while enumerating its own Keys throws
      ' InvalidOperationException.
      For Each strKey In htblNewProperties.Keys
        ' Spaces are removed only for the property lookup. For example, the key "Bulk
        ' Description" reads BulkDescription, and the value is stored back under "Bulk
        ' Description". The lookup is case-sensitive and runs against the runtime type, so
        ' properties of a derived class are found too.
        objPropertyInfo = objType.GetProperty(Replace(strKey, " ", ""))
        If Not objPropertyInfo Is Nothing Then
          ' GetValue runs the property getter. When IsAffected is set, that getter throws
          ' NoCurrentTTransException, and reflection hands it on wrapped in a
          ' TargetInvocationException.
          PropertyTable(strKey) = objPropertyInfo.GetValue(Me, Nothing)
        Else
          ' Any key matched before this one has already been overwritten in PropertyTable. A
          ' lookup that fails partway leaves the caller's table partly filled.
          Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(strKey, " ", "") & " in type TTrans", Replace(strKey, " ", ""), "TTrans")
        End If
      Next
    Catch Ex As Exception
      Throw Ex
    End Try
  End Sub

#End Region

End Class

''' <summary>
''' Record for the UnitDescription table. It follows the same rules as GenericTTrans: guarded
''' getters and setters, change tracking by field name, and loading from a reader.
''' </summary>
<Serializable()> Public MustInherit Class GenericUnitDescription
    Inherits GenericWrapper


#Region "   Field Members    "
  ''' <summary> Unitcode Field Member </summary>
    Private m_Unitcode As Integer
  ''' <summary> Unitdescription Field Member </summary>
    Private m_Unitdescription As String
  ''' <summary> CreationDate Field Member </summary>
    Private m_CreationDate As Date
  ''' <summary> CreatedbyUser Field Member </summary>
    Private m_CreatedbyUser As String
  ''' <summary> ModifiedDate Field Member </summary>
    Private m_ModifiedDate As Date
  ''' <summary> ModifiedbyUser Field Member </summary>
    Private m_ModifiedbyUser As String
  ''' <summary> isActive Field Member </summary>
    Private m_isActive As Boolean
  ''' <summary> OldCode Field Member </summary>
    Private m_OldCode As String
#End Region


#Region "   Field Properties    "
    ''' <summary>
    ''' Like every property in this class, this throws NoCurrentUnitDescriptionException while
    ''' IsAffected is set. It also refuses a value for a field already bound to an expression.
    ''' </summary>
    Public Property Unitcode() As Integer
      Get
        If Not IsAffected Then
          Return m_Unitcode
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Get
      Set(ByVal Value As Integer)
        If Not IsAffected Then
          ' The check runs before the member changes, so a rejected value leaves the record
          ' untouched.
          If ExpressionParams.ContainsKey("@param_Unitcode") Then
            Throw New ExpressionFoundException("Unitcode")
          Else
            m_Unitcode = Value
            ' The last value set before saving is the one queued, since both entries are keyed
            ' by field name.
            DirtyFields.Item("Unitcode") = "Unitcode"
            AssignmentParams.Item("@param_Unitcode") = Value
          End If
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Set
    End Property
    Public Property Unitdescription() As String
      Get
        If Not IsAffected Then
          Return m_Unitdescription
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_Unitdescription") Then
            Throw New ExpressionFoundException("Unitdescription")
          Else
            m_Unitdescription = Value
            DirtyFields.Item("Unitdescription") = "Unitdescription"
            AssignmentParams.Item("@param_Unitdescription") = Value
          End If
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Set
    End Property
    Public Property CreationDate() As Date
      Get
        If Not IsAffected Then
          Return m_CreationDate
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_CreationDate") Then
            Throw New ExpressionFoundException("CreationDate")
          Else
            m_CreationDate = Value
            DirtyFields.Item("CreationDate") = "CreationDate"
            AssignmentParams.Item("@param_CreationDate") = Value
          End If
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Set
    End Property
    Public Property CreatedbyUser() As String
      Get
        If Not IsAffected Then
          Return m_CreatedbyUser
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
            Throw New ExpressionFoundException("CreatedbyUser")
          Else
            m_CreatedbyUser = Value
            DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
            AssignmentParams.Item("@param_CreatedbyUser") = Value
          End If
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Set
    End Property
    Public Property ModifiedDate() As Date
      Get
        If Not IsAffected Then
          Return m_ModifiedDate
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Get
      Set(ByVal Value As Date)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
            Throw New ExpressionFoundException("ModifiedDate")
          Else
            m_ModifiedDate = Value
            DirtyFields.Item("ModifiedDate") = "ModifiedDate"
            AssignmentParams.Item("@param_ModifiedDate") = Value
          End If
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Set
    End Property
    Public Property ModifiedbyUser() As String
      Get
        If Not IsAffected Then
          Return m_ModifiedbyUser
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
            Throw New ExpressionFoundException("ModifiedbyUser")
          Else
            m_ModifiedbyUser = Value
            DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
            AssignmentParams.Item("@param_ModifiedbyUser") = Value
          End If
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Set
    End Property
    Public Property isActive() As Boolean
      Get
        If Not IsAffected Then
          Return m_isActive
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Get
      Set(ByVal Value As Boolean)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_isActive") Then
            Throw New ExpressionFoundException("isActive")
          Else
            m_isActive = Value
            DirtyFields.Item("isActive") = "isActive"
            AssignmentParams.Item("@param_isActive") = Value
          End If
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Set
    End Property
    Public Property OldCode() As String
      Get
        If Not IsAffected Then
          Return m_OldCode
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Get
      Set(ByVal Value As String)
        If Not IsAffected Then
          If ExpressionParams.ContainsKey("@param_OldCode") Then
            Throw New ExpressionFoundException("OldCode")
          Else
            m_OldCode = Value
            DirtyFields.Item("OldCode") = "OldCode"
            AssignmentParams.Item("@param_OldCode") = Value
          End If
        Else
          Throw New NoCurrentUnitDescriptionException()
        End If
      End Set
    End Property
#End Region


#Region "   Constructors     "
  ''' <summary>   Instantiates a new Generic Wrapper object </summary>
  ''' <param name="Connection">The connection object used for connecting to the database</param>
  ''' <param name="Transaction">The transaction object used for providing a transaction, if any</param>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    ' Table is assigned only after the base constructor returns.
    MyBase.New(Connection, Transaction)
    Table = "UnitDescription"
  End Sub
  ''' <summary>   Instantiates a new Generic Wrapper object </summary>
  ''' <param name="Condition">The condition which can be used while refreshing the record to get the desired record </param>
  ''' <param name="Connection">The connection object used for connecting to the database</param>
  ''' <param name="Transaction">The transaction object used for providing a transaction, if any</param>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
    ' As in the other constructor, Table holds "UnitDescription" only once the base constructor
    ' has finished.
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "UnitDescription"
  End Sub
#End Region


#Region"   Wrapper Methods    "
  '"''''''''''''''''''''''''''''''''''''''''''''''"
  '   SetFieldValuesToFieldMembers
  '"''''''''''''''''''''''''''''''''''''''''''''''"

  ''' <summary>This will populate the appropriate values from the IDataReader to the field Mmbers  </summary>
  ''' <param name="Reader">The Reader that which is to be closed after the method is finished with  </param>
  Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

    Try
      ' A NULL column keeps the member's previous or default value.
      If Not Reader.IsDBNull(Reader.GetOrdinal("Unitcode")) Then
        m_Unitcode = CType(Reader.GetValue(Reader.GetOrdinal("Unitcode")), Integer)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("Unitdescription")) Then
        m_Unitdescription = CType(Reader.GetValue(Reader.GetOrdinal("Unitdescription")), String)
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
      If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
        ' Under Option Strict Off, if this column comes back as a number, CType turns any
        ' nonzero value into True.
        m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")), Boolean)
      End If
      If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then
        m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)
      End If
    Catch exIdxOutOfBnd As IndexOutOfRangeException
      ' The reader is closed only on failure. A successful load leaves it open for the caller.
      Reader.Close()
      Throw New ApplicationException("The Field " & exIdxOutOfBnd.Message & " does not exist in table " & Table)
    Catch ex As Exception
      Reader.Close()
      Throw ex
    End Try

  End Sub

  ''' <summary> This Sets the Values of the Fields to that of the Correspnding Field Members </summary>
  ''' <param name="PropertyTable">The Lookup dictionary for setting the properties from the Field Members. Format of the Dictionary will be Key - FieldName ; Value - FieldMember Value </param>
  ''' <example>This Sets the FieldNames as mentioned in the PropertyTable.Key with the values from FieldMembers. Keys which do not correpond to any field names are gracefully ignored.
  ''' <code>
  '''  Dim intVal as Integer, dblVal as Double, strVal as String
  '''  Dim objPropertyTable as new Hashtable()
  '''  Call GetProperties(ref objPropertyTable) 
  '''  intVal = cint(objPropertyTable ("MyIntField"))
  '''  dblVal = cint(objPropertyTable ("MyDoubleField"))
  '''  strVal = cint(objPropertyTable ("MyStringField"))
  ''' </code>
  ''' or More simply :
  '''  <code>
  '''  Dim objPropertyTable as new Hashtable()
  '''  Call GetProperties(objPropertyTable) 
  '''  intVal = cint(objPropertyTable ("MyIntField"))
  '''  dblVal = cint(objPropertyTable ("MyDoubleField"))
  '''  strVal = cint(objPropertyTable ("MyStringField"))
  '''  </code></example>
  '''  <exception cref="ApplicationException">Thrown when the field does not exist in the table  </exception>
  Public Overloads Sub SetProperties(ByVal PropertyTable As Hashtable)
    ' Queues every key as changed, without updating the field members and without the IsAffected
    ' or expression checks the setters make. The dirty key and the parameter name both drop the
    ' key's spaces.
    Dim strKey As String
    Try
      For Each strKey In PropertyTable.Keys
        DirtyFields.Item(Replace(strKey.ToString, " ", "")) = "" & Replace(strKey.ToString, " ", "") & ""
        AssignmentParams.Item("@param_" & Replace(strKey.ToString, " ", "")) = PropertyTable(strKey)
      Next
    Catch ex As Exception
      Throw ex
    End Try
  End Sub


  ''' <summary> GetFieldValuesFromFieldMembers  </summary>
  ''' <param name="PropertyTable">The Lookup dictionary for getting the properties from the Field Members. Format of the Dictionary will be Key - FieldName ; Value - FieldMember Value </param>
  ''' <example>This Sets the FieldNames as mentioned in the PropertyTable.Key with the values from FieldMembers. Keys which do not correpond to any field names are gracefully ignored.
  ''' <code>
  '''  Dim intVal as Integer, dblVal as Double, strVal as String
  '''  Dim objPropertyTable as new Hashtable()
  '''  objPropertyTable.Add("MyIntField",intVal)
  '''  objPropertyTable.Add("MyDoubleField",dblVal)
  '''  objPropertyTable.Add("MyStringField",strVal)
  '''  Call GetProperties(ref objPropertyTable) 
  '''  intVal = cint(objPropertyTable ("MyIntField"))
  '''  dblVal = cint(objPropertyTable ("MyDoubleField"))
  '''  strVal = cint(objPropertyTable ("MyStringField"))
  ''' </code></example>
  '''  <exception cref="PropertyNotFoundException">Thrown when the field does not exist in the table  </exception>
  Public Overloads Sub GetProperties(ByRef PropertyTable As Hashtable)
    ' Overwrites the value of each existing key with the matching property value.
    Dim strKey As String, objPropertyInfo As PropertyInfo
    Dim htblNewProperties As New Hashtable, objType As Type

    Try

      objType = Me.GetType()

      ' The keys are copied first because writing into PropertyTable while enumerating its keys
      ' would throw.
      For Each strKey In PropertyTable.Keys
        htblNewProperties.Add(strKey, PropertyTable(strKey))
      Next

      For Each strKey In htblNewProperties.Keys
        ' Spaces are stripped only for the lookup. The result is stored back under the original
        ' key.
        objPropertyInfo = objType.GetProperty(Replace(strKey, " ", ""))
        If Not objPropertyInfo Is Nothing Then
          ' A getter that throws because IsAffected is set reaches the caller wrapped in a
          ' TargetInvocationException.
          PropertyTable(strKey) = objPropertyInfo.GetValue(Me, Nothing)
        Else
          ' Keys matched before this one have already been overwritten in PropertyTable.
          Throw New Fennoren.PropertyNotFoundException("Property Not Found : " & Replace(strKey, " ", "") & " in type UnitDescription", Replace(strKey, " ", ""), "UnitDescription")
        End If
      Next
    Catch Ex As Exception
      Throw Ex
    End Try
  End Sub

#End Region

End Class
