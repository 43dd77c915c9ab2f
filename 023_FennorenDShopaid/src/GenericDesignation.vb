' Keeps one row of the Designation table in eight private fields and exposes each through a
' property that either reads the field or queues the column for a later write. When IsAffected is
' false, a setter does four things: it rejects a column that already has an entry in
' ExpressionParams, stores the value, marks the column in DirtyFields, and puts the value in
' AssignmentParams under "@param_" plus the column name. When IsAffected is true, every getter and
' setter throws NoCurrentDesignationException. SetFieldValuesToFieldMembers loads the fields from
' a data reader, SetProperties queues a batch of assignments from a Hashtable, and GetProperties
' reads property values back into a Hashtable by reflection.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Collections
Imports System.Reflection
Imports Fennoren.ShopaidExceptions.dShopaidExceptions
Imports Fennoren.ShopaidExceptions

''' <summary>
''' Declared MustInherit with only protected constructors, so objects of it exist only as instances
''' of a derived class.
''' </summary>
<Serializable()> _
Public MustInherit Class  GenericDesignation
    Inherits Fennoren.GenericWrapper 
    
    ''' <summary>
    ''' Each field holds the value last read by SetFieldValuesToFieldMembers or last assigned
    ''' through its setter; being private, derived classes also reach them only through the
    ''' properties.
    ''' </summary>
    Private  m_DesignationCode As Integer
    Private  m_DesignationName As String
    Private  m_Abbreviation As String
    Private  m_CreationDate As DateTime
    Private  m_ModifiedDate As DateTime
    Private  m_CreatedbyUser As String
    Private  m_ModifiedbyUser As String
    Private  m_isActive As Boolean
    
    Public Property DesignationCode() As Integer
        Get
            If Not IsAffected Then
                return m_DesignationCode
            End If
            Throw New NoCurrentDesignationException
        End Get
        Set(Value as Integer)   
            If Not IsAffected Then
                ' A column already present in ExpressionParams cannot also take a plain value, so
                ' the setter throws ExpressionFoundException before the field or either table
                ' changes.
                If ExpressionParams.ContainsKey("@param_DesignationCode") Then
                    Throw New ExpressionFoundException("DesignationCode")
                End If
                m_DesignationCode = Value
                ' Both keys use the same column name that SetFieldValuesToFieldMembers reads;
                ' assigning the property twice overwrites both entries, so only the last value
                ' stays queued.
                DirtyFields("DesignationCode") = "DesignationCode"
                AssignmentParams("@param_DesignationCode") = Value
                return
            End If
            Throw New NoCurrentDesignationException
        end Set
    End Property
    
    Public Property DesignationName() As String
        Get
            If Not IsAffected Then
                return m_DesignationName
            End If
            Throw New NoCurrentDesignationException
        End Get
        Set(Value as String)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DesignationName") Then
                    Throw New ExpressionFoundException("DesignationName")
                End If
                m_DesignationName = Value
                DirtyFields("DesignationName") = "DesignationName"
                AssignmentParams("@param_DesignationName") = Value
                return
            End If
            Throw New NoCurrentDesignationException
        end Set
    End Property
    
    Public Property Abbreviation() As String
        Get
            If Not IsAffected Then
                return m_Abbreviation
            End If
            Throw New NoCurrentDesignationException
        End Get
        Set(Value as String)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Abbreviation") Then
                    Throw New ExpressionFoundException("Abbreviation")
                End If
                m_Abbreviation = Value
                DirtyFields("Abbreviation") = "Abbreviation"
                AssignmentParams("@param_Abbreviation") = Value
                return
            End If
            Throw New NoCurrentDesignationException
        end Set
    End Property
    
    ''' <summary>
    ''' A null date column leaves this field at DateTime's default or its earlier value, since the
    ''' field has no null state of its own.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If Not IsAffected Then
                return m_CreationDate
            End If
            Throw New NoCurrentDesignationException
        End Get
        Set(Value as DateTime)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then
                    Throw New ExpressionFoundException("CreationDate")
                End If
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
                return
            End If
            Throw New NoCurrentDesignationException
        end Set
    End Property
    
    Public Property ModifiedDate() As DateTime
        Get
            If Not IsAffected Then
                return m_ModifiedDate
            End If
            Throw New NoCurrentDesignationException
        End Get
        Set(Value as DateTime)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then
                    Throw New ExpressionFoundException("ModifiedDate")
                End If
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
                return
            End If
            Throw New NoCurrentDesignationException
        end Set
    End Property
    
    Public Property CreatedbyUser() As String
        Get
            If Not IsAffected Then
                return m_CreatedbyUser
            End If
            Throw New NoCurrentDesignationException
        End Get
        Set(Value as String)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then
                    Throw New ExpressionFoundException("CreatedbyUser")
                End If
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
                return
            End If
            Throw New NoCurrentDesignationException
        end Set
    End Property
    
    Public Property ModifiedbyUser() As String
        Get
            If Not IsAffected Then
                return m_ModifiedbyUser
            End If
            Throw New NoCurrentDesignationException
        End Get
        Set(Value as String)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then
                    Throw New ExpressionFoundException("ModifiedbyUser")
                End If
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
                return
            End If
            Throw New NoCurrentDesignationException
        end Set
    End Property
    
    ''' <summary>
    ''' This property keeps its lower-case spelling in the field, the DirtyFields key and the
    ''' parameter name, and GetProperties matches it by that exact, case-sensitive name.
    ''' </summary>
    Public Property isActive() As Boolean
        Get
            If Not IsAffected Then
                return m_isActive
            End If
            Throw New NoCurrentDesignationException
        End Get
        Set(Value as Boolean)   
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_isActive") Then
                    Throw New ExpressionFoundException("isActive")
                End If
                m_isActive = Value
                DirtyFields("isActive") = "isActive"
                AssignmentParams("@param_isActive") = Value
                return
            End If
            Throw New NoCurrentDesignationException
        end Set
    End Property
    
    ''' <summary>
    ''' The table name is assigned only after the base constructor has returned; both constructors
    ''' set the same name.
    ''' </summary>
    Protected Sub New (Connection as IDbConnection, Optional Transaction  as IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.Table = "Designation"
    End Sub
    
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged, and
    ''' Table is again set afterwards.
    ''' </summary>
    Protected Sub New (Condition as  String, Connection as IDbConnection, Optional Transaction as IDbTransaction = Nothing, Optional IsLockRequired as Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.Table = "Designation"
    End Sub
    
    ''' <summary>
    ''' Copies each non-null column of the reader's current row into its field; a null column leaves
    ''' the field at whatever it held before. Because the fields are written directly, DirtyFields
    ''' and AssignmentParams are not touched, and GetValue's Object result is converted implicitly
    ''' to the field's type.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(Reader as IDataReader)
        Try
            ' GetOrdinal raises IndexOutOfRangeException when the reader has no column of that
            ' name, which the first Catch turns into an error that names the table.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DesignationCode")) Then
                m_DesignationCode = Reader.GetValue(Reader.GetOrdinal("DesignationCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DesignationName")) Then
                m_DesignationName = Reader.GetValue(Reader.GetOrdinal("DesignationName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Abbreviation")) Then
                m_Abbreviation = Reader.GetValue(Reader.GetOrdinal("Abbreviation"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then
                m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then
                m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then
                m_isActive = Reader.GetValue(Reader.GetOrdinal("isActive"))
            End If
        Catch IORE as System.IndexOutOfRangeException
            ' The reader is closed before rethrowing in both handlers, so a caller that sees
            ' either exception gets back a closed reader.
            Reader.Close
            throw new System.ApplicationException("The Field " + IORE.Message + " does not exist in table " + table)
        Catch exgen as Exception
            ' Any other failure, such as a value that cannot convert to the field's type, also
            ' closes the reader and is rethrown.
            Reader.Close
            Throw exgen
        End Try
    End Sub
    
    ''' <summary>
    ''' Queues one assignment per key of PropertyTable. Unlike the setters, it does not check
    ''' IsAffected or ExpressionParams and does not update the private fields, so the getters keep
    ''' returning the earlier values. A key that names no column is queued all the same.
    ''' </summary>
    Public Sub SetProperties(PropertyTable as Hashtable)
        Dim PropertyName as String
        Try
            Dim PropertyEnumerator as IEnumerator = PropertyTable.Keys.GetEnumerator
            While PropertyEnumerator.MoveNext
                PropertyName = PropertyEnumerator.Current
                ' DirtyFields and the parameter name both drop the key's spaces. For the key
                ' "Designation Name" this records DirtyFields("DesignationName") and
                ' "@param_DesignationName".
                DirtyFields(Replace(PropertyName.ToString, " ", "")) = "" + Replace(PropertyName.ToString, " ", "") + ""
                AssignmentParams("@param_" + (Replace(PropertyName.ToString, " ", ""))) = PropertyTable(PropertyName)
            End While
        Catch Exgen as Exception
            Throw Exgen
        End Try
    End Sub
    
    ''' <summary>
    ''' Replaces each value in PropertyTable with the current value of the property its key names
    ''' once spaces are removed, so a key "Designation Name" receives the DesignationName value. The
    ''' caller's table is changed in place and its incoming values are discarded.
    ''' </summary>
    Public Sub GetProperties(byref PropertyTable as Hashtable)
        Dim PropertyName as String
        Dim m_PropertyInfo as PropertyInfo
        Dim m_Type as System.Type
        ' Holds a copy of the keys so the second loop can write into PropertyTable; assigning
        ' through a Hashtable's indexer while enumerating that same table's keys makes the
        ' enumerator throw.
        Dim TempHashTable as New Hashtable
        Try
            m_Type = Me.GetType
            Dim PropertyEnumerator as IEnumerator = PropertyTable.Keys.GetEnumerator
            Do While PropertyEnumerator.MoveNext
                PropertyName = PropertyEnumerator.Current
                TempHashTable.Add(PropertyName, PropertyTable(PropertyName))
            Loop
                Dim TempEnumerator As IEnumerator = TempHashTable.Keys.GetEnumerator
                Do While TempEnumerator.MoveNext
                    PropertyName = TempEnumerator.Current
                    ' Me.GetType is the runtime type, so properties declared in a derived class
                    ' are found as well; the name match is case-sensitive.
                    m_PropertyInfo = m_Type.GetProperty(Replace(PropertyName, " ", ""))
                    If Not m_PropertyInfo Is Nothing Then
                        ' The getter runs through reflection, so when IsAffected is true its
                        ' NoCurrentDesignationException reaches the caller wrapped in a
                        ' TargetInvocationException.
                        PropertyTable(PropertyName) = m_PropertyInfo.GetValue(Me, Nothing)
                    Else
                        ' The first unknown key ends the loop; entries already processed keep
                        ' their new values while the rest keep what the caller passed in.
                        Throw new PropertyNotFoundException("Property Not Found : " + Replace(PropertyName, " ", "") + " in type Designation", Replace(PropertyName, " ", ""), "Designation")
                    End If
                Loop
            Catch Exgen as Exception
                Throw Exgen
            End Try
    End Sub
End Class
