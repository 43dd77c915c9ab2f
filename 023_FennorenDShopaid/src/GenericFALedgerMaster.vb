' Maps one row of the FALedgersMaster table onto typed properties, on top of GenericWrapper, which
' supplies the shared IsAffected flag, Table name and the DirtyFields, AssignmentParams and
' ExpressionParams collections. SetFieldValuesToFieldMembers copies a data reader row into the
' private fields without marking anything dirty. Each property setter stores the value, records
' the column in DirtyFields and stores the value in AssignmentParams under "@param_<name>".
' SetProperties fills only those two collections from a Hashtable, and GetProperties reads values
' back by reflection. Every getter and setter refuses to work while IsAffected is True.
Imports System.Reflection
Imports Fennoren.Win.ShopaidExceptions

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
''' <summary>
''' MustInherit, so a derived class supplies construction and whatever else uses the collections
''' filled here.
''' </summary>
<Serializable(), System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2240")> Public MustInherit Class GenericFALedgerMaster
  Inherits GenericWrapper


#Region "Constructor(s)"

  ''' <summary>
  ''' Table is assigned after MyBase.New returns, so any work done inside the base constructor runs
  ''' before Table holds "FALedgersMaster".
  ''' </summary>
  Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
    MyBase.New(Connection, Transaction)
    Table = "FALedgersMaster"
  End Sub

  ''' <summary>
  ''' Passes the condition and lock flag unchanged to the base constructor; Table is again set only
  ''' afterwards.
  ''' </summary>
  Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)
    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    Table = "FALedgersMaster"
  End Sub

#End Region

#Region " Field Members "

 ''' <summary>
 ''' Backing fields keep their type defaults (0, Nothing, False, #1/1/0001#) until a setter runs or
 ''' a non-NULL column is read, and a NULL column leaves the earlier value in place.
 ''' </summary>
 Private m_ID                                   As Integer
 Private m_LinkID                               As Byte
 Private m_LedgerId                             As String
 Private m_SubID                                As Byte
 Private m_LedgerName                           As String
 Private m_GroupId                              As Integer
 Private m_Hierarchy                            As String
 Private m_TPB                                  As String
 Private m_IsActive                             As Boolean
 Private m_CreatedByUser                        As String
 Private m_CreationDate                         As Date
 Private m_ModifiedByUser                       As String
 Private m_ModifiedDate                         As Date

#End Region

#Region " Property Declarations "

 
 ''' <summary>
 ''' Every property below follows this pattern: the getter throws NoCurrentFALedgerMasterException
 ''' while IsAffected is True, and the setter fails the same way, then rejects a value if an
 ''' expression is already registered for the column.
 ''' </summary>
 Public Property ID() As Integer
   Get
     If Not IsAffected Then
       Return m_ID
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As Integer)
     ' isAffected and IsAffected are the same member, because Visual Basic names are
     ' case-insensitive.
     If Not isAffected Then
       ' A plain value and an expression for the same column cannot both be recorded, so the
       ' setter throws ExpressionFoundException naming the property instead of overwriting.
       If ExpressionParams.ContainsKey("@param_ID") Then
         Throw New ExpressionFoundException("ID")
       Else
         m_ID = value
         ' The dictionary key is the column name, so setting ID twice leaves one entry, and
         ' AssignmentParams keeps only the last value.
         DirtyFields("ID") = "ID"
         AssignmentParams("@param_ID") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 ''' <summary>
 ''' LinkID and SubID are Byte, so only 0 to 255 fits, and callers passing an Integer outside that
 ''' range fail in conversion before the setter runs.
 ''' </summary>
 Public Property LinkID() As Byte
   Get
     If Not IsAffected Then
       Return m_LinkID
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As Byte)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_LinkID") Then
         Throw New ExpressionFoundException("LinkID")
       Else
         m_LinkID = value
         DirtyFields("LinkID") = "LinkID"
         AssignmentParams("@param_LinkID") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 ''' <summary>
 ''' A Nothing value is stored and recorded in AssignmentParams as is, without any check.
 ''' </summary>
 Public Property LedgerId() As String
   Get
     If Not IsAffected Then
       Return m_LedgerId
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As String)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_LedgerId") Then
         Throw New ExpressionFoundException("LedgerId")
       Else
         m_LedgerId = value
         DirtyFields("LedgerId") = "LedgerId"
         AssignmentParams("@param_LedgerId") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 Public Property SubID() As Byte
   Get
     If Not IsAffected Then
       Return m_SubID
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As Byte)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_SubID") Then
         Throw New ExpressionFoundException("SubID")
       Else
         m_SubID = value
         DirtyFields("SubID") = "SubID"
         AssignmentParams("@param_SubID") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 Public Property LedgerName() As String
   Get
     If Not IsAffected Then
       Return m_LedgerName
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As String)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_LedgerName") Then
         Throw New ExpressionFoundException("LedgerName")
       Else
         m_LedgerName = value
         DirtyFields("LedgerName") = "LedgerName"
         AssignmentParams("@param_LedgerName") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 Public Property GroupId() As Integer
   Get
     If Not IsAffected Then
       Return m_GroupId
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As Integer)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_GroupId") Then
         Throw New ExpressionFoundException("GroupId")
       Else
         m_GroupId = value
         DirtyFields("GroupId") = "GroupId"
         AssignmentParams("@param_GroupId") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 Public Property Hierarchy() As String
   Get
     If Not IsAffected Then
       Return m_Hierarchy
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As String)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_Hierarchy") Then
         Throw New ExpressionFoundException("Hierarchy")
       Else
         m_Hierarchy = value
         DirtyFields("Hierarchy") = "Hierarchy"
         AssignmentParams("@param_Hierarchy") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 Public Property TPB() As String
   Get
     If Not IsAffected Then
       Return m_TPB
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As String)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_TPB") Then
         Throw New ExpressionFoundException("TPB")
       Else
         m_TPB = value
         DirtyFields("TPB") = "TPB"
         AssignmentParams("@param_TPB") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 ''' <summary>
 ''' The same rules apply as for ID, with False as the field's default until a row or setter
 ''' supplies a value.
 ''' </summary>
 Public Property IsActive() As Boolean
   Get
     If Not IsAffected Then
       Return m_IsActive
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As Boolean)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_IsActive") Then
         Throw New ExpressionFoundException("IsActive")
       Else
         m_IsActive = value
         DirtyFields("IsActive") = "IsActive"
         AssignmentParams("@param_IsActive") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 Public Property CreatedByUser() As String
   Get
     If Not IsAffected Then
       Return m_CreatedByUser
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As String)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_CreatedByUser") Then
         Throw New ExpressionFoundException("CreatedByUser")
       Else
         m_CreatedByUser = value
         DirtyFields("CreatedByUser") = "CreatedByUser"
         AssignmentParams("@param_CreatedByUser") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 ''' <summary>
 ''' CreationDate and ModifiedDate are never filled automatically here, so they hold only what a
 ''' reader row or a caller supplies.
 ''' </summary>
 Public Property CreationDate() As Date
   Get
     If Not IsAffected Then
       Return m_CreationDate
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As Date)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_CreationDate") Then
         Throw New ExpressionFoundException("CreationDate")
       Else
         m_CreationDate = value
         DirtyFields("CreationDate") = "CreationDate"
         AssignmentParams("@param_CreationDate") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 Public Property ModifiedByUser() As String
   Get
     If Not IsAffected Then
       Return m_ModifiedByUser
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As String)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_ModifiedByUser") Then
         Throw New ExpressionFoundException("ModifiedByUser")
       Else
         m_ModifiedByUser = value
         DirtyFields("ModifiedByUser") = "ModifiedByUser"
         AssignmentParams("@param_ModifiedByUser") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
 
 Public Property ModifiedDate() As Date
   Get
     If Not IsAffected Then
       Return m_ModifiedDate
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Get
   Set(ByVal Value As Date)
     If Not isAffected Then
       If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
         Throw New ExpressionFoundException("ModifiedDate")
       Else
         m_ModifiedDate = value
         DirtyFields("ModifiedDate") = "ModifiedDate"
         AssignmentParams("@param_ModifiedDate") = Value
       End If
     Else
       Throw New NoCurrentFALedgerMasterException
     End If
   End Set
 End Property
#End Region

#Region " FieldValuesToFieldMembers Method "

 ''' <summary>
 ''' The reader must already be on a row, because each column is found by name through GetOrdinal
 ''' and read only when not NULL. The dirty and parameter collections are untouched, so loaded
 ''' values are not treated as changes.
 ''' </summary>
 Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
  Try
    
    ' GetOrdinal raises IndexOutOfRangeException for a column missing from the result set, which
    ' the first Catch turns into an ApplicationException.
    If Not Reader.IsDBNull(Reader.GetOrdinal("ID")) Then
      ' CInt rounds half to even, so a decimal column value of 12.5 becomes 12 and 13.5 becomes
      ' 14.
      m_ID = CInt(Reader.GetValue(Reader.GetOrdinal("ID")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("LinkID")) Then
      ' CByte throws OverflowException for a value such as 300, which falls to the general Catch
      ' below.
      m_LinkID = CByte(Reader.GetValue(Reader.GetOrdinal("LinkID")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerId")) Then
      m_LedgerId = CStr(Reader.GetValue(Reader.GetOrdinal("LedgerId")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("SubID")) Then
      m_SubID = CByte(Reader.GetValue(Reader.GetOrdinal("SubID")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("LedgerName")) Then
      m_LedgerName = CStr(Reader.GetValue(Reader.GetOrdinal("LedgerName")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("GroupId")) Then
      m_GroupId = CInt(Reader.GetValue(Reader.GetOrdinal("GroupId")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("Hierarchy")) Then
      m_Hierarchy = CStr(Reader.GetValue(Reader.GetOrdinal("Hierarchy")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("TPB")) Then
      m_TPB = CStr(Reader.GetValue(Reader.GetOrdinal("TPB")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then
      ' CBool turns numeric 0 into False and any other number into True.
      m_IsActive = CBool(Reader.GetValue(Reader.GetOrdinal("IsActive")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedByUser")) Then
      m_CreatedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("CreatedByUser")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
      m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser")) Then
      m_ModifiedByUser = CStr(Reader.GetValue(Reader.GetOrdinal("ModifiedByUser")))
    End If
    
    If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
      m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
    End If
    
  Catch iex As IndexOutOfRangeException
    ' The reader is closed before the new exception is raised, so the caller cannot keep reading
    ' from it after a missing column.
    Reader.Close()
    Throw New ApplicationException("The Field " & iex.Message & " does not exist in table " & Table)
  Catch ex As Exception
    ' Any other failure, such as a conversion overflow, also closes the reader before rethrowing.
    Reader.Close()
    Throw ex
  End Try
 End Sub
#End Region

#Region " Set Properties using Hash Table "

 ''' <summary>
 ''' Sets the properties of the object using the Propertes collection passed.
 ''' Pass Property Name as Key and Property Value to be set as Value in Hashtable Object
 ''' </summary>
 ''' <param name="PropertyTable"></param>
 ''' <remarks>
 ''' </remarks>
 Public Sub SetProperties(ByVal PropertyTable As Hashtable)

  ' Values go only into DirtyFields and AssignmentParams and never into the m_ fields, so the
  ' getters keep returning the earlier values. Names are not checked against real properties, nor
  ' against IsAffected or ExpressionParams, so an unknown key still adds a parameter.
  Dim PropertyName As String
  
   Try 
     For Each PropertyName In PropertyTable.Keys
       ' Concatenating empty strings leaves the stripped name unchanged, so key and value are
       ' identical as in the property setters.
       DirtyFields(Replace(PropertyName.tostring, " ", "")) = "" & Replace(PropertyName.tostring, " ", "") & ""
       ' Spaces are removed from both the parameter key and the DirtyFields key. "Ledger Name"
       ' gives "@param_LedgerName" and DirtyFields gets "LedgerName".
       AssignmentParams("@param_" & Replace(PropertyName.tostring, " ", "")) = PropertyTable(PropertyName)

     Next
   Catch ex As Exception
     Throw ex
   End Try
 End Sub
#End Region

#Region " Get Properties using Hash Table "

 ''' <summary>
 ''' Gets the property value into the PropertyTable passed using the Keys
 ''' PropertyTable can be either empty Hashtable or partially filled in Hashtable.
 ''' Pass the Property name as Key in the Hashtable Object
 ''' </summary>
 ''' <param name="PropertyTable"></param>
 ''' <remarks>
 ''' </remarks>
 Public Sub GetProperties(ByRef PropertyTable As Hashtable)
   Dim p As PropertyInfo
   Dim PropertyName As String
   Dim TypeRef As Type
   ' The keys are copied first because PropertyTable is written to inside the second loop, and
   ' changing a Hashtable while enumerating its Keys raises InvalidOperationException.
   Dim TempPropertyTable As New Hashtable
   Try
     TypeRef = Me.GetType()
     For Each PropertyName In PropertyTable.Keys
       TempPropertyTable.Add(PropertyName, PropertyTable(PropertyName))
     Next
     For Each PropertyName In TempPropertyTable.Keys
       ' GetProperty matches public properties by exact case, so "ledgerid" finds nothing while
       ' "Ledger Id" finds LedgerId once its space is removed.
       p = TypeRef.GetProperty(Replace(PropertyName, " ", ""))
       If Not p Is Nothing Then
         ' The value is stored under the caller's original key, so "Ledger Name" receives
         ' LedgerName's value. A getter throwing because IsAffected is True reaches here wrapped
         ' in TargetInvocationException.
         PropertyTable(PropertyName) = p.GetValue(Me, Nothing)
       Else
         ' The first unknown name stops the loop, and entries handled before it stay updated
         ' because PropertyTable is changed in place.
         Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type FALedgerMaster", Replace(PropertyName, " ", ""), "FALedgerMaster")
       End If
     Next
   Catch ex As Exception
     Throw ex
   End Try
 End Sub

#End Region

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
