' Maps one row of the NamePrefix table onto typed fields and reports every change to the
' GenericWrapper base. Each property setter names its column in DirtyFields and stores the value
' in AssignmentParams under "@param_" plus the column name. Loading goes the other way:
' SetFieldValuesToFieldMembers copies reader columns straight into the m_ fields and marks nothing
' dirty. SetProperties and GetProperties do the same write and read by name through a Hashtable.
' Every accessor first checks IsAffected and throws NoCurrentNamePrefixException while it is True.
Imports Fennoren

<Serializable()> _
Public MustInherit Class GenericNamePrefix
    Inherits Fennoren.GenericWrapper

#Region "Public Property Declarations"
    ''' <summary>
    ''' The backing fields hold the last loaded or assigned values. A fresh instance starts at 0,
    ''' Nothing, the Date default of 1/1/0001 and False until a reader or a setter fills them.
    ''' </summary>
    Private m_PrefixCode As Integer
    Private m_PrefixName As String
    Private m_CreationDate As Date
    Private m_ModifiedDate As Date
    Private m_CreatedbyUser As String
    Private m_ModifiedbyUser As String
    Private m_isActive As Boolean
    Public Property PrefixCode() As Integer
        Get
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            Return m_PrefixCode
        End Get
        Set(ByVal Value As Integer)
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            If ExpressionParams.ContainsKey("@param_PrefixCode") Then Throw New ExpressionFoundException("PrefixCode")
            m_PrefixCode = Value
            DirtyFields("PrefixCode") = "PrefixCode"
            AssignmentParams("@param_PrefixCode") = Value
        End Set
    End Property
    Public Property PrefixName() As String
        Get
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            Return m_PrefixName
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            If ExpressionParams.ContainsKey("@param_PrefixName") Then Throw New ExpressionFoundException("PrefixName")
            m_PrefixName = Value
            DirtyFields("PrefixName") = "PrefixName"
            AssignmentParams("@param_PrefixName") = Value
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            Return m_CreationDate
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
            m_CreationDate = Value
            DirtyFields("CreationDate") = "CreationDate"
            AssignmentParams("@param_CreationDate") = Value
        End Set
    End Property
    Public Property ModifiedDate() As Date
        Get
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            Return m_ModifiedDate
        End Get
        Set(ByVal Value As Date)
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
            m_ModifiedDate = Value
            DirtyFields("ModifiedDate") = "ModifiedDate"
            AssignmentParams("@param_ModifiedDate") = Value
        End Set
    End Property
    Public Property CreatedbyUser() As String
        Get
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            Return m_CreatedbyUser
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
            m_CreatedbyUser = Value
            DirtyFields("CreatedbyUser") = "CreatedbyUser"
            AssignmentParams("@param_CreatedbyUser") = Value
        End Set
    End Property
    Public Property ModifiedbyUser() As String
        Get
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            Return m_ModifiedbyUser
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
            m_ModifiedbyUser = Value
            DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
            AssignmentParams("@param_ModifiedbyUser") = Value
        End Set
    End Property
    Public Property isActive() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            Return m_isActive
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentNamePrefixException()
            If ExpressionParams.ContainsKey("@param_isActive") Then Throw New ExpressionFoundException("isActive")
            m_isActive = Value
            DirtyFields("isActive") = "isActive"
            AssignmentParams("@param_isActive") = Value
        End Set
    End Property
#End Region

#Region "Public Constructor"
    ''' <summary>
    ''' Table is assigned after the base constructor returns, so every instance of this class names
    ''' the NamePrefix table. The Condition overload passes its condition, transaction and lock flag
    ''' to GenericWrapper unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "NamePrefix"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "NamePrefix"
    End Sub
#End Region

#Region "Protected Set Properties Method"
    ''' <summary>
    ''' Copies one reader row into the backing fields without touching DirtyFields or
    ''' AssignmentParams, so this step adds no pending changes. A DBNull column leaves its field at
    ''' its earlier value. GetOrdinal throws when a named column is absent, so the query must return
    ''' all seven columns.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' The Integer and String targets take the raw Object and rely on Visual Basic's
            ' implicit conversion. A stored 3 of a wider integer type lands as 3, but a value
            ' beyond the Integer range raises OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrefixCode")) Then m_PrefixCode = Reader.GetValue(Reader.GetOrdinal("PrefixCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrefixName")) Then m_PrefixName = Reader.GetValue(Reader.GetOrdinal("PrefixName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CDate(Reader.GetValue(Reader.GetOrdinal("CreationDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CDate(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = Reader.GetValue(Reader.GetOrdinal("CreatedbyUser"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser"))
            ' CBool accepts a Boolean or a number. A value of 0 gives False and any other number
            ' gives True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("isActive")) Then m_isActive = CBool(Reader.GetValue(Reader.GetOrdinal("isActive")))
        Catch E As Exception
            Throw E
        End Try
    End Sub
#End Region

#Region "Public Set Properties Method"
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim Key As String
            For Each Key In PropertyTable.Keys
                DirtyFields(Key) = "" & Key & ""
                AssignmentParams("@param_" & Replace(Key.ToString, " ", "")) = PropertyTable(Key)
            Next
        Catch E As Exception
            Throw E
        End Try
    End Sub
#End Region

#Region "Public Get Properties Method"
    ''' <summary>
    ''' Overwrites each key's value with the matching public property, found by reflection on the
    ''' runtime type, so properties declared in a subclass also resolve.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Try
            Dim MyHashTable As Hashtable = New Hashtable
            Dim Key As String
            Dim objType As Type = Me.GetType()
            Dim objInfo As Reflection.PropertyInfo

            ' The keys are copied into a second table first. Writing PropertyTable(Key) while
            ' enumerating PropertyTable.Keys would invalidate that enumerator and throw.
            For Each Key In PropertyTable.Keys
                MyHashTable.Add(Key, PropertyTable(Key))
            Next
            For Each Key In MyHashTable.Keys
                ' Spaces are stripped before the lookup, which is case-sensitive. "Prefix Code"
                ' finds PrefixCode, but "prefixcode" raises PropertyNotFoundException. Any keys
                ' already filled keep their new values when that happens.
                objInfo = objType.GetProperty(Replace(Key, " ", ""))
                If Not objInfo Is Nothing Then
                    ' A getter that throws, for example while IsAffected is True, reaches the
                    ' caller wrapped in a TargetInvocationException.
                    PropertyTable(Key) = objInfo.GetValue(Me, Nothing)
                Else
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(Key, " ", "") & " in type NamePrefix", Replace(Key, " ", ""), "NamePrefix")
                End If
            Next
        Catch E As Exception
            Throw E
        End Try
    End Sub
#End Region

End Class
