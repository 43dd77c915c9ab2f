' Maps one row of the Shifts table onto an abstract, serializable GenericWrapper subclass that
' holds one private field per column. Values reach the fields in two ways.
' SetFieldValuesToFieldMembers copies non-NULL columns from a data reader without marking anything
' changed. Each property setter stores its value and also records the column in DirtyFields and
' the value under an "@param_" name in AssignmentParams. SetProperties fills those two collections
' in bulk from a Hashtable, and GetProperties reads current values back into a Hashtable through
' reflection. Every getter and setter throws NoCurrentShiftException while IsAffected is True.
Imports System 
Imports Microsoft.VisualBasic 
Imports Fennoren 
Imports System.Collections
Imports System.Reflection
Imports System.Data

''' <summary>
''' Declared MustInherit with only Protected constructors, so it is used through a derived class.
''' Both constructors fix the table name to "Shifts", and the missing-column error message also uses
''' that name.
''' </summary>
<Serializable()> Public MustInherit Class GenericShift 
       Inherits GenericWrapper

       ''' <summary>
       ''' Each field keeps its type's default (0, Nothing, DateTime.MinValue or False) until a
       ''' setter or SetFieldValuesToFieldMembers writes it. A NULL column in the reader leaves the
       ''' field untouched.
       ''' </summary>
       Private m_ShiftCode As Integer ''' <Summary>Corresponds to column ShiftCode in table Shifts</Summary>
       Private m_ShiftName As String ''' <Summary>Corresponds to column ShiftName in table Shifts</Summary>
       Private m_FromTime As DateTime ''' <Summary>Corresponds to column FromTime in table Shifts</Summary>
       Private m_ToTime As DateTime ''' <Summary>Corresponds to column ToTime in table Shifts</Summary>
       Private m_ShiftType As Integer ''' <Summary>Corresponds to column ShiftType in table Shifts</Summary>
       Private m_CreationDate As DateTime ''' <Summary>Corresponds to column CreationDate in table Shifts</Summary>
       Private m_ModifiedDate As DateTime ''' <Summary>Corresponds to column ModifiedDate in table Shifts</Summary>
       Private m_CreatedbyUser As String ''' <Summary>Corresponds to column CreatedbyUser in table Shifts</Summary>
       Private m_ModifiedbyUser As String ''' <Summary>Corresponds to column ModifiedbyUser in table Shifts</Summary>
       Private m_isActive As Boolean ''' <Summary>Corresponds to column isActive in table Shifts</Summary>

	Public Property ShiftCode() As Integer
           Get
               If Not IsAffected Then
                   Return Me.m_ShiftCode
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Get
		Set(ByVal Value As Integer)
               ' The IsAffected check comes before the expression check. So while IsAffected is
               ' True, a setter throws NoCurrentShiftException even if an expression is also
               ' registered for the column.
               If Not IsAffected Then
                   ' A column already bound to an expression in ExpressionParams cannot also take
                   ' a plain value. The throw happens before the field or either collection
                   ' changes, so a rejected assignment leaves the object as it was.
                   If Me.ExpressionParams.ContainsKey("@param_ShiftCode") Then
                       Throw New ExpressionFoundException("ShiftCode")
                   Else
                       Me.m_ShiftCode = Value
                       ' DirtyFields and AssignmentParams are keyed by name. Assigning the same
                       ' property twice rewrites the same keys, and the last value is the one
                       ' kept.
                       Me.DirtyFields.Item("ShiftCode") = "ShiftCode"
                       Me.AssignmentParams.Item("@param_ShiftCode") = value
                   End If
               Else
                   Throw New NoCurrentShiftException()
               End If
		End Set
	End Property

       ''' <summary>
       ''' A Nothing value is accepted and stored as is; no length or emptiness check is made here.
       ''' </summary>
       Public Property ShiftName() As String
           Get
               If Not IsAffected Then
                   Return Me.m_ShiftName
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Get
           Set(ByVal Value As String)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_ShiftName") Then
                       Throw New ExpressionFoundException("ShiftName")
                   Else
                       Me.m_ShiftName = Value
                       Me.DirtyFields.Item("ShiftName") = "ShiftName"
                       Me.AssignmentParams.Item("@param_ShiftName") = value
                   End If
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       ''' <summary>
       ''' FromTime and ToTime are stored independently. Nothing in this class compares them or
       ''' reduces them to a time of day, so the full DateTime passed in is what gets recorded.
       ''' </summary>
       Public Property FromTime() As DateTime
           Get
               If Not IsAffected Then
                   Return Me.m_FromTime
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_FromTime") Then
                       Throw New ExpressionFoundException("FromTime")
                   Else
                       Me.m_FromTime = Value
                       Me.DirtyFields.Item("FromTime") = "FromTime"
                       Me.AssignmentParams.Item("@param_FromTime") = value
                   End If
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       Public Property ToTime() As DateTime
           Get
               If Not IsAffected Then
                   Return Me.m_ToTime
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Get
           Set(ByVal Value As DateTime)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_ToTime") Then
                       Throw New ExpressionFoundException("ToTime")
                   Else
                       Me.m_ToTime = Value
                       Me.DirtyFields.Item("ToTime") = "ToTime"
                       Me.AssignmentParams.Item("@param_ToTime") = value
                   End If
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       ''' <summary>
       ''' Any Integer is accepted; no range of shift types is enforced here.
       ''' </summary>
       Public Property ShiftType() As Integer
           Get
               If Not IsAffected Then
                   Return Me.m_ShiftType
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Get
           Set(ByVal Value As Integer)
               If Not IsAffected Then
                   If Me.ExpressionParams.ContainsKey("@param_ShiftType") Then
                       Throw New ExpressionFoundException("ShiftType")
                   Else
                       Me.m_ShiftType = Value
                       Me.DirtyFields.Item("ShiftType") = "ShiftType"
                       Me.AssignmentParams.Item("@param_ShiftType") = value
                   End If
               Else
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       ''' <summary>
       ''' CreationDate, ModifiedDate, CreatedbyUser and ModifiedbyUser are ordinary settable
       ''' properties. Nothing in this class fills them automatically, so a caller that wants them
       ''' saved must assign them.
       ''' </summary>
       Public Property CreationDate() As DateTime
           Get
               If Not IsAffected Then
                   Return Me.m_CreationDate
               Else
                   Throw New NoCurrentShiftException()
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
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       Public Property ModifiedDate() As DateTime
           Get
               If Not IsAffected Then
                   Return Me.m_ModifiedDate
               Else
                   Throw New NoCurrentShiftException()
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
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       Public Property CreatedbyUser() As String
           Get
               If Not IsAffected Then
                   Return Me.m_CreatedbyUser
               Else
                   Throw New NoCurrentShiftException()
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
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       Public Property ModifiedbyUser() As String
           Get
               If Not IsAffected Then
                   Return Me.m_ModifiedbyUser
               Else
                   Throw New NoCurrentShiftException()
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
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       Public Property isActive() As Boolean
           Get
               If Not IsAffected Then
                   Return Me.m_isActive
               Else
                   Throw New NoCurrentShiftException()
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
                   Throw New NoCurrentShiftException()
               End If
           End Set
       End Property

       ''' <summary>
       ''' MyBase.New must be the first statement in a Visual Basic constructor, so Table is
       ''' assigned only after the base constructor returns.
       ''' </summary>
       Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
           MyBase.New(Connection, Transaction)
           MyBase.Table = "Shifts"
       End Sub

       ''' <summary>
       ''' Condition, Transaction and IsLockRequired pass to the base class unchanged. Transaction
       ''' defaults to Nothing and IsLockRequired to False.
       ''' </summary>
       Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
           MyBase.New(Condition, Connection, Transaction, IsLockRequired)
           MyBase.Table = "Shifts"
       End Sub

       ''' <summary>
       ''' Copies the row the reader is positioned on into the private fields, column by column.
       ''' DirtyFields and AssignmentParams are not touched, so loaded values are not treated as
       ''' assignments. A NULL column is skipped and its field keeps whatever it held before. On any
       ''' failure the reader is closed before the exception leaves this method.
       ''' </summary>
       Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
           Try
               
               ' GetOrdinal throws IndexOutOfRangeException when the name is absent from the
               ' result set. The first Catch turns that into a readable message.
               If Not (Reader.IsDBNull(Reader.GetOrdinal("ShiftCode"))) Then
                   ' CType applies Visual Basic conversion, so a value of another numeric type is
                   ' converted to Integer. A value outside the Integer range raises
                   ' OverflowException, which the general Catch closes the reader for and
                   ' rethrows.
                   Me.m_ShiftCode = CType(Reader.GetValue(Reader.GetOrdinal("ShiftCode")),Integer)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("ShiftName"))) Then
                   Me.m_ShiftName = CType(Reader.GetValue(Reader.GetOrdinal("ShiftName")),String)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("FromTime"))) Then
                   Me.m_FromTime = CType(Reader.GetValue(Reader.GetOrdinal("FromTime")),DateTime)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("ToTime"))) Then
                   Me.m_ToTime = CType(Reader.GetValue(Reader.GetOrdinal("ToTime")),DateTime)
               End If
               
               If Not (Reader.IsDBNull(Reader.GetOrdinal("ShiftType"))) Then
                   Me.m_ShiftType = CType(Reader.GetValue(Reader.GetOrdinal("ShiftType")),Integer)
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
                   ' CType to Boolean accepts a Boolean value and, by Visual Basic conversion, a
                   ' numeric one, where any nonzero value gives True.
                   Me.m_isActive = CType(Reader.GetValue(Reader.GetOrdinal("isActive")),Boolean)
               End If
               
           Catch ex As IndexOutOfRangeException
               ' Because the reader is closed here, the caller gets back a closed reader after any
               ' failure and cannot continue reading rows from it.
               Reader.Close()
               ' For example, a result set without a ToTime column yields a message that joins the
               ' exception text with "Shifts".
               Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & MyBase.Table)
           Catch ex As Exception
               Reader.Close()
               Throw ex
           End Try
       End Sub
       
       ''' <summary>
       ''' Registers a batch of column values for the base class from a Hashtable keyed by column
       ''' name. Unlike the property setters, it checks neither IsAffected nor ExpressionParams and
       ''' leaves the private fields unchanged, so the getters keep returning the previous values.
       ''' The loop variable is typed String, so every key must be a String. An empty table changes
       ''' nothing.
       ''' </summary>
       Public Sub SetProperties(ByVal PropertyTable As Hashtable)
           Dim key As String
           Try
               For Each key In PropertyTable.Keys
                   ' The DirtyFields key and the parameter name both drop any spaces. For example,
                   ' key "Shift Name" gives DirtyFields entry "ShiftName" and parameter
                   ' "@param_ShiftName".
                   Me.DirtyFields.Item(Replace(key.ToString(), " ","",1,-1,CompareMethod.Binary)) = "" & Replace(key.ToString(), " ","",1,-1,CompareMethod.Binary) & ""
                   ' The value is stored exactly as given, with no conversion to the column's
                   ' type.
                   Me.AssignmentParams.Item("@param_" & Replace(key.ToString(), " ","",1,-1,CompareMethod.Binary)) = PropertyTable(key)
               Next
           Catch ex As Exception
               Throw ex
           End Try
       End Sub

       ''' <summary>
       ''' Fills in an existing Hashtable in place. Each key names a property, with spaces removed,
       ''' and its entry is replaced by that property's current value. For example, key "Shift Name"
       ''' receives the value of ShiftName. Me.GetType() is the runtime type, so public properties
       ''' declared by a derived class are found as well.
       ''' </summary>
       Public Sub GetProperties(ByRef PropertyTable As Hashtable)
           Dim key As String
           Dim p As PropertyInfo
           Dim ty As Type = Me.GetType()
           Dim param_col As Hashtable = New Hashtable()
           Try
               ' The keys are copied into param_col first because assigning to PropertyTable while
               ' enumerating its own Keys would invalidate the enumerator.
               For Each key In PropertyTable.Keys
                   param_col.Add(key, PropertyTable(key))
               Next
               For Each key In param_col.Keys
                   ' GetProperty matches names case-sensitively by default, so a key "shiftname"
                   ' finds nothing and leads to PropertyNotFoundException.
                   p = ty.GetProperty(Replace(key, " ", "",1,-1,CompareMethod.Binary))
                   If p IsNot Nothing Then
                       ' The value is read through the property getter. So while IsAffected is
                       ' True, the NoCurrentShiftException arrives wrapped in a
                       ' TargetInvocationException.
                       PropertyTable.Item(key) = p.GetValue(me,Nothing)
                   Else
                       ' Stops at the first unknown key. Keys reached earlier, in the Hashtable's
                       ' unspecified order, have already been overwritten in PropertyTable, and
                       ' the remaining ones keep their old values.
                       Throw New PropertyNotFoundException("Property Not Found : " & _
                           Replace(key, " ", "",1,-1,CompareMethod.Binary) & " in type Shift", Replace(key, " ", "",1,-1,CompareMethod.Binary), "Shift")
                   End If
               Next
           Catch ex As Exception
               Throw ex
           End Try
       End Sub

End Class
