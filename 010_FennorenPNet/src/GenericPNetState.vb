' Holds one PNetState row as typed fields and routes every read and write through state inherited
' from GenericWrapper. SetFieldValuesToFieldMembers copies reader columns into the m_ fields.
' Property getters return those fields. Setters also record the column name in DirtyFields and the
' new value under a "p_"-prefixed key in AssignmentParams. SetProperties and GetProperties do the
' same writing and reading in bulk through a Hashtable, the latter by reflection. Every property
' accessor refuses to work while the inherited IsAffected flag is True, and each setter also
' refuses when ExpressionParams already holds that column's key.
Imports Fennoren
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Collections
Imports System.Reflection

''' <summary>
''' MustInherit with only Protected constructors, so a derived class must supply the public way to
''' create an instance. Serializable lets the field values travel by binary serialization, as long
''' as the base type is serializable too.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPNetState
    Inherits GenericWrapper
#Region "Data Members"

    ''' <summary>
    ''' These fields keep their last value when a column comes back as DBNull. On a fresh object the
    ''' strings are Nothing, the dates are Date.MinValue and the Boolean is False.
    ''' </summary>
    Protected m_StateCode As String
    Protected m_StateName As String
    Protected m_CreationDate As Date
    Protected m_ModifiedDate As Date
    Protected m_Createdbyuser As String
    Protected m_ModifiedByUser As String
    Protected m_IsInActive As Boolean
#End Region
#Region "Properties"
    ''' <summary>
    ''' Every property in this region follows one pattern. The getter throws
    ''' NoCurrentPNetStateException while IsAffected is True. The setter, when allowed, updates the
    ''' field, marks the column dirty and stores the value under "p_" plus the column name. For
    ''' example, setting StateCode to "KA" leaves DirtyFields("StateCode") = "StateCode" and
    ''' AssignmentParams("p_StateCode") = "KA".
    ''' </summary>
    Public Property StateCode() As String
        Get
            If (Not IsAffected) Then
                Return m_StateCode
            Else
                Throw New NoCurrentPNetStateException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                ' ExpressionParams uses the same "p_" key as AssignmentParams, so a column already
                ' bound to an expression cannot also take a plain value, and the setter throws
                ' instead of letting both exist.
                If (ExpressionParams.ContainsKey("p_StateCode")) Then
                    Throw New ExpressionFoundException("StateCode")
                Else
                    m_StateCode = Value
                    ' Each set reuses the same keys, so repeated assignments keep only the latest
                    ' value in both tables.
                    DirtyFields.Item("StateCode") = "StateCode"
                    AssignmentParams.Item("p_StateCode") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetStateException()
            End If
        End Set
    End Property
    Public Property StateName() As String
        Get
            If (Not IsAffected) Then
                Return m_StateName
            Else
                Throw New NoCurrentPNetStateException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_StateName")) Then
                    Throw New ExpressionFoundException("StateName")
                Else
                    m_StateName = Value
                    DirtyFields.Item("StateName") = "StateName"
                    AssignmentParams.Item("p_StateName") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetStateException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date is a value type, so unlike the string properties this one can never return Nothing; an
    ''' unset value reads as Date.MinValue.
    ''' </summary>
    Public Property CreationDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_CreationDate
            Else
                Throw New NoCurrentPNetStateException()
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    m_CreationDate = Value
                    DirtyFields.Item("CreationDate") = "CreationDate"
                    AssignmentParams.Item("p_CreationDate") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetStateException()
            End If
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If (Not IsAffected) Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentPNetStateException()
            End If
        End Get
        Set(ByVal Value As Date)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    m_ModifiedDate = Value
                    DirtyFields.Item("ModifiedDate") = "ModifiedDate"
                    AssignmentParams.Item("p_ModifiedDate") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetStateException()
            End If
        End Set
    End Property
    Public Property Createdbyuser() As String
        Get
            If (Not IsAffected) Then
                Return m_Createdbyuser
            Else
                Throw New NoCurrentPNetStateException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_Createdbyuser")) Then
                    Throw New ExpressionFoundException("Createdbyuser")
                Else
                    m_Createdbyuser = Value
                    DirtyFields.Item("Createdbyuser") = "Createdbyuser"
                    AssignmentParams.Item("p_Createdbyuser") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetStateException()
            End If
        End Set
    End Property
    Public Property ModifiedByUser() As String
        Get
            If (Not IsAffected) Then
                Return m_ModifiedByUser
            Else
                Throw New NoCurrentPNetStateException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_ModifiedByUser")) Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    m_ModifiedByUser = Value
                    DirtyFields.Item("ModifiedByUser") = "ModifiedByUser"
                    AssignmentParams.Item("p_ModifiedByUser") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetStateException()
            End If
        End Set
    End Property
    Public Property IsInActive() As Boolean
        Get
            If (Not IsAffected) Then
                Return m_IsInActive
            Else
                Throw New NoCurrentPNetStateException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not IsAffected) Then
                If (ExpressionParams.ContainsKey("p_IsInActive")) Then
                    Throw New ExpressionFoundException("IsInActive")
                Else
                    m_IsInActive = Value
                    DirtyFields.Item("IsInActive") = "IsInActive"
                    AssignmentParams.Item("p_IsInActive") = Value
                End If
            Else
                'what is the point in changing a value in the current row ?
                'instead we can just use a primitive type
                'so going by that logic throw an exception
                Throw New NoCurrentPNetStateException()
            End If
        End Set
    End Property

#End Region
#Region "Constructors"
    ''' <summary>
    ''' Table is assigned only after MyBase.New returns, so anything the base constructor does runs
    ''' before Table holds "PNetState". When Transaction is omitted it is passed on as Nothing.
    ''' </summary>
    Protected Sub New(ByVal Connection As Common.DbConnection, Optional ByVal Transaction As Common.DbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "PNetState"
    End Sub
    ''' <summary>
    ''' Passes the condition and the lock settings unchanged to the base constructor, then sets the
    ''' same table name as the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As Common.DbConnection, ByVal Transaction As Common.DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
        Table = "PNetState"
    End Sub
#End Region
#Region "Private Functions"
    ''' <summary>
    ''' Copies one reader row into the backing fields by column name. It does not touch DirtyFields
    ''' or AssignmentParams, so loaded values do not count as changes. GetOrdinal throws if a column
    ''' is missing from the result set. A DBNull column is skipped, leaving that field at its
    ''' previous value. Overridable lets a derived class read further columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If (Not Reader.IsDBNull(Reader.GetOrdinal("StateCode"))) Then
                ' GetValue returns Object, and the assignment relies on VB's implicit conversion
                ' to the field's type, so a value that cannot convert raises an exception here.
                m_StateCode = Reader.GetValue(Reader.GetOrdinal("StateCode"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("StateName"))) Then
                m_StateName = Reader.GetValue(Reader.GetOrdinal("StateName"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate"))) Then
                m_CreationDate = Reader.GetValue(Reader.GetOrdinal("CreationDate"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate"))) Then
                m_ModifiedDate = Reader.GetValue(Reader.GetOrdinal("ModifiedDate"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Createdbyuser"))) Then
                m_Createdbyuser = Reader.GetValue(Reader.GetOrdinal("Createdbyuser"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedByUser"))) Then
                m_ModifiedByUser = Reader.GetValue(Reader.GetOrdinal("ModifiedByUser"))
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("IsInActive"))) Then
                m_IsInActive = Reader.GetValue(Reader.GetOrdinal("IsInActive"))
            End If
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Bulk form of the setters. Each key is recorded in DirtyFields exactly as given. Its value
    ''' goes into AssignmentParams under "p_" plus the key with spaces removed. For example, key
    ''' "State Name" gives DirtyFields("State Name") and AssignmentParams("p_StateName"). Unlike the
    ''' property setters, it checks neither IsAffected nor ExpressionParams and leaves the m_ fields
    ''' alone, so the getters keep returning the loaded values.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            For Each KeyName As String In PropertyTable.Keys
                DirtyFields(KeyName) = KeyName
                AssignmentParams("p_" & Replace(KeyName.ToString(), " ", "")) = PropertyTable(KeyName)
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the caller's table in place. Each key names a property once its spaces are removed,
    ''' and its value is replaced by that property's current value. For example, key "State Code"
    ''' ends up paired with the current StateCode. Reflection runs on Me.GetType(), so public
    ''' properties added by a derived class are found as well.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropCollection As New Hashtable
        Try
            Dim PropInfo As PropertyInfo
            Dim currType As Type
            currType = Me.GetType()
            Dim KeyName As String
            ' The keys are copied into PropCollection first because writing PropertyTable.Item
            ' while enumerating PropertyTable.Keys would modify the Hashtable and invalidate the
            ' enumerator.
            For Each KeyName In PropertyTable.Keys
                PropCollection.Add(KeyName, PropertyTable.Item(KeyName))
            Next
            For Each KeyName In PropCollection.Keys
                PropInfo = currType.GetProperty(Replace(KeyName, " ", ""))
                If (PropInfo IsNot Nothing) Then
                    ' GetValue runs the property getter, so while IsAffected is True this throws
                    ' NoCurrentPNetStateException instead of returning a value.
                    PropertyTable.Item(KeyName) = PropInfo.GetValue(Me, Nothing)
                Else
                    ' The first unknown name ends the loop. Keys handled before it have already
                    ' been overwritten, and Hashtable order decides which those are, so the
                    ' caller's table can be left partly updated.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(KeyName, " ", "") & " in type " & "PNetState", Replace(KeyName, " ", ""), "PNetState")
                End If
            Next
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub
#End Region

End Class
