' Holds one row of the EmailBook table for concrete subclasses to build on, keeping each column in
' a private field behind a property of the same name. Loading copies column values from an
' IDataReader straight into the fields through SetFieldValuesToFieldMembers, so a loaded row
' starts with nothing marked dirty. Changes made through a setter, or in bulk through
' SetProperties, record the column name in the inherited DirtyFields table and the value in
' AssignmentParams under an "@param_" key. Every property access first checks the inherited
' IsAffected flag and throws NoCurrentEmailBookException when it is True. GetProperties works the
' other way, filling a caller's Hashtable from the properties by reflection.
Imports System
Imports System.Collections
Imports System.Data
Imports System.Reflection

''' <summary>
''' Marked MustInherit with Protected constructors, so only a subclass can create an instance.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericEmailBook
    Inherits GenericWrapper

#Region "Member Variables"

    ''' <summary>
    ''' Until a reader or a setter writes them, these fields keep .NET defaults: 0, Nothing,
    ''' DateTime.MinValue and False.
    ''' </summary>
    Private m_Id As Int32
    Private m_FirstName As String
    Private m_LastName As String
    Private m_MailId As String
    Private m_CreationDate As DateTime
    Private m_CreatedbyUser As String
    Private m_ModifiedDate As DateTime
    Private m_ModifiedbyUser As String
    Private m_IsActive As Boolean
    Private m_OldCode As String


#End Region


#Region "Properties"


    ''' <summary>
    ''' Every property below follows this pattern. Both the getter and the setter refuse to work
    ''' while IsAffected is True, so a caller must catch NoCurrentEmailBookException rather than
    ''' read a stale value.
    ''' </summary>
    Public Property Id() As Int32
        Get
            If IsAffected = False Then
                Return m_Id
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As Int32)
            If IsAffected = False Then
                ' A column can have an expression parameter or a plain value, never both. If
                ' ExpressionParams already has "@param_Id", the assignment fails before any state
                ' changes.
                If ExpressionParams.ContainsKey("@param_Id") Then Throw New ExpressionFoundException("Id")
                m_Id = Value
                ' DirtyFields is keyed by the column name, so setting Id twice leaves one entry.
                ' AssignmentParams then holds only the last value.
                DirtyFields("Id") = "Id"
                ' The key is "@param_" plus the exact property name. This is the same spelling the
                ' ExpressionParams check above looks for.
                AssignmentParams("@param_Id") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property FirstName() As String
        Get
            If IsAffected = False Then
                Return m_FirstName
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_FirstName") Then Throw New ExpressionFoundException("FirstName")
                m_FirstName = Value
                DirtyFields("FirstName") = "FirstName"
                AssignmentParams("@param_FirstName") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property LastName() As String
        Get
            If IsAffected = False Then
                Return m_LastName
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastName") Then Throw New ExpressionFoundException("LastName")
                m_LastName = Value
                DirtyFields("LastName") = "LastName"
                AssignmentParams("@param_LastName") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property MailId() As String
        Get
            If IsAffected = False Then
                Return m_MailId
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MailId") Then Throw New ExpressionFoundException("MailId")
                m_MailId = Value
                DirtyFields("MailId") = "MailId"
                AssignmentParams("@param_MailId") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property CreationDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_CreationDate
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreationDate") Then Throw New ExpressionFoundException("CreationDate")
                m_CreationDate = Value
                DirtyFields("CreationDate") = "CreationDate"
                AssignmentParams("@param_CreationDate") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property CreatedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_CreatedbyUser
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_CreatedbyUser") Then Throw New ExpressionFoundException("CreatedbyUser")
                m_CreatedbyUser = Value
                DirtyFields("CreatedbyUser") = "CreatedbyUser"
                AssignmentParams("@param_CreatedbyUser") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property ModifiedDate() As DateTime
        Get
            If IsAffected = False Then
                Return m_ModifiedDate
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedDate") Then Throw New ExpressionFoundException("ModifiedDate")
                m_ModifiedDate = Value
                DirtyFields("ModifiedDate") = "ModifiedDate"
                AssignmentParams("@param_ModifiedDate") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property ModifiedbyUser() As String
        Get
            If IsAffected = False Then
                Return m_ModifiedbyUser
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ModifiedbyUser") Then Throw New ExpressionFoundException("ModifiedbyUser")
                m_ModifiedbyUser = Value
                DirtyFields("ModifiedbyUser") = "ModifiedbyUser"
                AssignmentParams("@param_ModifiedbyUser") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property IsActive() As Boolean
        Get
            If IsAffected = False Then
                Return m_IsActive
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_IsActive") Then Throw New ExpressionFoundException("IsActive")
                m_IsActive = Value
                DirtyFields("IsActive") = "IsActive"
                AssignmentParams("@param_IsActive") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


    Public Property OldCode() As String
        Get
            If IsAffected = False Then
                Return m_OldCode
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Get
        Set(ByVal Value As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_OldCode") Then Throw New ExpressionFoundException("OldCode")
                m_OldCode = Value
                DirtyFields("OldCode") = "OldCode"
                AssignmentParams("@param_OldCode") = Value
            Else
                Throw New NoCurrentEmailBookException
            End If
        End Set
    End Property


#End Region


#Region "Methods"

    ''' <summary>
    ''' VB requires MyBase.New to come first, so Table is still unset while the base constructor
    ''' runs. It becomes "EmailBook" only after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "EmailBook"
    End Sub

    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are passed to the base constructor unchanged. This
    ''' class adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "EmailBook"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the private fields without going through the setters.
    ''' This is why loading neither marks fields dirty nor checks IsAffected or ExpressionParams. A
    ''' NULL column leaves its field at its previous value rather than resetting it.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try

            ' Each column's ordinal is looked up twice, once for the NULL test and once for the
            ' read. A missing column makes GetOrdinal throw IndexOutOfRangeException, which stops
            ' the fill partway through.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Id")) Then m_Id = CType(Reader.GetValue(Reader.GetOrdinal("Id")), Int32)
            If Not Reader.IsDBNull(Reader.GetOrdinal("FirstName")) Then m_FirstName = CType(Reader.GetValue(Reader.GetOrdinal("FirstName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("LastName")) Then m_LastName = CType(Reader.GetValue(Reader.GetOrdinal("LastName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("MailId")) Then m_MailId = CType(Reader.GetValue(Reader.GetOrdinal("MailId")), String)
            ' CType converts the raw value. A column whose type cannot convert to DateTime, Int32,
            ' Boolean or String throws InvalidCastException here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreationDate")) Then m_CreationDate = CType(Reader.GetValue(Reader.GetOrdinal("CreationDate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("CreatedbyUser")) Then m_CreatedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("CreatedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedDate")) Then m_ModifiedDate = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedDate")), DateTime)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModifiedbyUser")) Then m_ModifiedbyUser = CType(Reader.GetValue(Reader.GetOrdinal("ModifiedbyUser")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsActive")) Then m_IsActive = CType(Reader.GetValue(Reader.GetOrdinal("IsActive")), Boolean)
            If Not Reader.IsDBNull(Reader.GetOrdinal("OldCode")) Then m_OldCode = CType(Reader.GetValue(Reader.GetOrdinal("OldCode")), String)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Bulk form of the setters. It writes only DirtyFields and AssignmentParams, and leaves the
    ''' private fields and therefore the getters untouched. Unlike the setters, it checks neither
    ''' IsAffected nor ExpressionParams. Keys must be Strings for the loop variable.
    ''' </summary>
    Public Sub SetProperties(ByVal PropertyTable As Hashtable)
        Try
            Dim PropertyName As String
            For Each PropertyName In PropertyTable.Keys
                ' Concatenating with empty strings leaves the name unchanged. The DirtyFields
                ' entry therefore keeps any spaces, for example "First Name".
                DirtyFields(PropertyName) = "" & PropertyName & ""
                ' Spaces are removed only from the parameter key. A key of "First Name" with the
                ' value "Ann" gives AssignmentParams("@param_FirstName") = "Ann", while
                ' DirtyFields stores "First Name".
                AssignmentParams("@param_" & Replace(PropertyName.ToString, " ", "")) = PropertyTable(PropertyName)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills in the values of the keys the caller already put into PropertyTable. It adds no keys
    ''' and removes none. The table is modified in place, so ByRef is not needed for the result to
    ''' be seen.
    ''' </summary>
    Public Sub GetProperties(ByRef PropertyTable As Hashtable)
        Dim PropertyName As String
        Dim PropertyTable_AutoInc As New Hashtable
        Dim Prpinf As PropertyInfo
        Dim T As Type
        Try
            T = Me.GetType()
            ' The keys are first copied into a second table. Assigning values in PropertyTable
            ' while enumerating its own Keys would change the Hashtable and make the enumerator
            ' throw InvalidOperationException.
            For Each PropertyName In PropertyTable.Keys
                PropertyTable_AutoInc.Add(PropertyName, PropertyTable(PropertyName))
            Next
            For Each PropertyName In PropertyTable_AutoInc.Keys
                ' Spaces are stripped before the lookup, so "Last Name" finds LastName.
                ' Type.GetProperty is case-sensitive by default, so "lastname" is not found.
                Prpinf = T.GetProperty(Replace(PropertyName, " ", ""))
                If Not Prpinf Is Nothing Then
                    ' Reading goes through the public getter, so IsAffected still applies. Any
                    ' NoCurrentEmailBookException reaches the caller wrapped in a
                    ' TargetInvocationException.
                    PropertyTable(PropertyName) = Prpinf.GetValue(Me, Nothing)
                Else
                    ' One unknown name aborts the loop. Values already written into PropertyTable
                    ' for earlier keys stay there.
                    Throw New PropertyNotFoundException("Property Not Found : " & Replace(PropertyName, " ", "") & " in type EmailBook", Replace(PropertyName, " ", ""), "EmailBook")
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
