' Maps one row of the Size table onto an abstract, serializable GenericWrapper subclass holding a
' code, a description, an abbreviation, audit columns and an active flag. Reading a data reader
' row fills the private fields directly, while each property setter also records the column in
' DirtyFields and the value under "@param_" plus the column name in AssignmentParams.
' SetProperties writes those two collections in bulk from a Hashtable, and GetProperties fills a
' Hashtable from the properties by reflection. Every property access throws
' NoCurrentSizeMasterException while IsAffected is True. A setter throws ExpressionFoundException
' when ExpressionParams already holds its column.
Imports System 
Imports Microsoft.VisualBasic 
Imports Fennoren 
Imports System.Collections
Imports System.Reflection
Imports System.Data

''' <summary>
''' Only Protected constructors exist, and both bind the instance to the table "Size". A derived
''' class supplies the concrete type.
''' </summary>
<Serializable()> Public MustInherit Class GenericSizeMaster 
       Inherits GenericWrapper

       ''' <summary>
       ''' The fields start at their type defaults, such as 0 for SizeCode and Nothing for
       ''' Abbreviation, and a NULL column read later does not reset them.
       ''' </summary>
       Private m_SizeCode As Integer ''' <Summary>Corresponds to column SizeCode in table Size</Summary>
       Private m_SizeDescription As String ''' <Summary>Corresponds to column SizeDescription in table Size</Summary>
       Private m_Abbreviation As String ''' <Summary>Corresponds to column Abbreviation in table Size</Summary>
       Private m_CreationDate As DateTime ''' <Summary>Corresponds to column CreationDate in table Size</Summary>
       Private m_ModifiedDate As DateTime ''' <Summary>Corresponds to column ModifiedDate in table Size</Summary>
       Private m_CreatedbyUser As String ''' <Summary>Corresponds to column CreatedbyUser in table Size</Summary>
       Private m_ModifiedbyUser As String ''' <Summary>Corresponds to column ModifiedbyUser in table Size</Summary>
       Private m_isActive As Boolean ''' <Summary>Corresponds to column isActive in table Size</Summary>

	Public Property SizeCode() As Integer
           Get
               If Not IsAffected Then
                   Return Me.m_SizeCode
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Get
		Set(ByVal Value As Integer)
               ' With IsAffected True the setter throws NoCurrentSizeMasterException before
               ' ExpressionParams is consulted. Either exception leaves the field and both
               ' collections as they were.
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SizeCode") Then
                       Throw New ExpressionFoundException("SizeCode")
                   Else
                       Me.m_SizeCode = Value
                       ' Because the collections are keyed by column and parameter name, repeated
                       ' assignments overwrite one entry each rather than adding duplicates.
                       Me.DirtyFields.Item("SizeCode") = "SizeCode"
                       Me.AssignmentParams.Item("@param_SizeCode") = value
                   End If
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
		End Set
	End Property

       ''' <summary>
       ''' Description and abbreviation are independent strings; neither is trimmed, checked for
       ''' length or derived from the other.
       ''' </summary>
       Public Property SizeDescription() As String
           Get
               If Not IsAffected Then
                   Return Me.m_SizeDescription
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_SizeDescription") Then
                       Throw New ExpressionFoundException("SizeDescription")
                   Else
                       Me.m_SizeDescription = Value
                       Me.DirtyFields.Item("SizeDescription") = "SizeDescription"
                       Me.AssignmentParams.Item("@param_SizeDescription") = value
                   End If
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Set
       End Property

       Public Property Abbreviation() As String
           Get
               If Not IsAffected Then
                   Return Me.m_Abbreviation
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_Abbreviation") Then
                       Throw New ExpressionFoundException("Abbreviation")
                   Else
                       Me.m_Abbreviation = Value
                       Me.DirtyFields.Item("Abbreviation") = "Abbreviation"
                       Me.AssignmentParams.Item("@param_Abbreviation") = value
                   End If
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Set
       End Property

       ''' <summary>
       ''' The audit properties below are set only by callers or by a reader load; this class never
       ''' stamps dates or user names on its own.
       ''' </summary>
       Public Property CreationDate() As DateTime
           Get
               If Not IsAffected Then
                   Return Me.m_CreationDate
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_CreationDate") Then
                       Throw New ExpressionFoundException("CreationDate")
                   Else
                       Me.m_CreationDate = Value
                       Me.DirtyFields.Item("CreationDate") = "CreationDate"
                       Me.AssignmentParams.Item("@param_CreationDate") = value
                   End If
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Set
       End Property

       Public Property ModifiedDate() As DateTime
           Get
               If Not IsAffected Then
                   Return Me.m_ModifiedDate
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                       Throw New ExpressionFoundException("ModifiedDate")
                   Else
                       Me.m_ModifiedDate = Value
                       Me.DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                       Me.AssignmentParams.Item("@param_ModifiedDate") = value
                   End If
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Set
       End Property

       Public Property CreatedbyUser() As String
           Get
               If Not IsAffected Then
                   Return Me.m_CreatedbyUser
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                       Throw New ExpressionFoundException("CreatedbyUser")
                   Else
                       Me.m_CreatedbyUser = Value
                       Me.DirtyFields.Item("CreatedbyUser") = "CreatedbyUser"
                       Me.AssignmentParams.Item("@param_CreatedbyUser") = value
                   End If
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Set
       End Property

       Public Property ModifiedbyUser() As String
           Get
               If Not IsAffected Then
                   Return Me.m_ModifiedbyUser
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                       Throw New ExpressionFoundException("ModifiedbyUser")
                   Else
                       Me.m_ModifiedbyUser = Value
                       Me.DirtyFields.Item("ModifiedbyUser") = "ModifiedbyUser"
                       Me.AssignmentParams.Item("@param_ModifiedbyUser") = value
                   End If
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Set
       End Property

       ''' <summary>
       ''' As with the other properties, assigning the current value again still marks isActive
       ''' dirty, because no comparison with the old value is made.
       ''' </summary>
       Public Property isActive() As Boolean
           Get
               If Not IsAffected Then
                   Return Me.m_isActive
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Get
           Set(ByVal Value As Boolean)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_isActive") Then
                       Throw New ExpressionFoundException("isActive")
                   Else
                       Me.m_isActive = Value
                       Me.DirtyFields.Item("isActive") = "isActive"
                       Me.AssignmentParams.Item("@param_isActive") = value
                   End If
               Else
                   Throw New NoCurrentSizeMasterException()
               End If
           End Set
       End Property

       ''' <summary>
       ''' The base constructor runs first, as Visual Basic requires, and the table name is assigned
       ''' once it returns.
       ''' </summary>
       Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           MyBase.New(Connection, Transaction)
           MyBase.Table = "Size"
       End Sub

       ''' <summary>
       ''' Condition and IsLockRequired pass through to the base class untouched. IsLockRequired is
       ''' False and Transaction is Nothing when omitted.
       ''' </summary>
       Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
           MyBase.Table = "Size"
       End Sub

       ''' <summary>
       ''' Loads the current reader row into the fields without touching DirtyFields or
       ''' AssignmentParams. Each column is first checked with IsDBNull, and a NULL leaves the field
       ''' at its earlier value. The reader must already be on a row. Any exception closes it, and a
       ''' missing column is reported with the table name from MyBase.Table.
       ''' </summary>
       Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           Try
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("SizeCode"))) Then
                   ' The value passes through CType, so a compatible numeric type is converted to
                   ' Integer, and an out-of-range value raises OverflowException.
                   Me.m_SizeCode = CType(Reader.GetValue(Reader.GetOrdinal("SizeCode")),Integer)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("SizeDescription"))) Then
                   Me.m_SizeDescription = CType(Reader.GetValue(Reader.GetOrdinal("SizeDescription")),String)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("Abbreviation"))) Then
                   Me.m_Abbreviation = CType(Reader.GetValue(Reader.GetOrdinal("Abbreviation")),String)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                   Me.m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")),DateTime)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                   Me.m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")),DateTime)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser"))) Then
                   Me.m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")),String)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser"))) Then
                   Me.m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")),String)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("isActive"))) Then
                   Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")),Boolean)
               End If
               
           Catch ex As IndexOutOfRangeException
               ' Closing before the throw means callers must not read further rows from this
               ' reader after a failure here.
               Reader.Close()
               ' ex.Message comes from the reader's GetOrdinal failure and is placed between the
               ' fixed text and the table name "Size".
               Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & MyBase.Table)
           Catch ex As Exception
               Reader.Close()
               Throw ex
           End Try
       End Sub
       
       Public Sub SetProperties(ByVal PropertyTable As Hashtable)
           Dim key As String
           Try
               For Each key In PropertyTable.Keys
                   ' Replace with start 1, count -1 and Binary comparison removes every space,
                   ' case-sensitively, before the name is used as a key.
                   Me.DirtyFields.Item(Replace(key.ToString(), " ","",1,-1,CompareMethod.Binary)) = "" & Replace(key.ToString(), " ","",1,-1,CompareMethod.Binary) & ""
                   Me.AssignmentParams.Item("@param_" & Replace(key.ToString(), " ","",1,-1,CompareMethod.Binary)) = PropertyTable(key)
               Next
           Catch ex As Exception
               Throw ex
           End Try
       End Sub

       ''' <summary>
       ''' Replaces each value in the given Hashtable with the current value of the property its key
       ''' names, after spaces are removed. Keys are matched against the runtime type, so
       ''' derived-class properties also qualify. The error text names the type "SizeMaster"
       ''' whatever the runtime type is.
       ''' </summary>
       Public Sub GetProperties(ByRef PropertyTable As Hashtable)
           Dim key As String
           Dim p As PropertyInfo
           Dim ty As Type = Me.GetType()
           Dim param_col As Hashtable = New Hashtable()
           Try
               ' A separate copy of the keys is enumerated so that PropertyTable can be written
               ' inside the second loop without breaking its enumerator.
               For Each key In PropertyTable.Keys
                   param_col.Add(key, PropertyTable(key))
               Next
               For Each key In param_col.Keys
                   p = ty.GetProperty(Replace(key, " ", "",1,-1,CompareMethod.Binary))
                   If p IsNot Nothing Then
                       ' GetValue calls the getter, so an IsAffected failure arrives wrapped in
                       ' TargetInvocationException rather than as NoCurrentSizeMasterException.
                       PropertyTable.Item(key) = p.GetValue(me,Nothing)
                   Else
                       ' Entries handled before an unknown key are already updated when this
                       ' throws, and the processing order follows the Hashtable's own key order.
                       Throw New PropertyNotFoundException("Property Not Found : " & _
                           Replace(key, " ", "",1,-1,CompareMethod.Binary) & " in type SizeMaster", Replace(key, " ", "",1,-1,CompareMethod.Binary), "SizeMaster")
                   End If
               Next
           Catch ex As Exception
               Throw ex
           End Try
       End Sub

End Class
