''' <summary>Generic Table Groups interface definition for the class hierarchy</summary>
<Serializable()> _
Public MustInherit Class GenericUserGroup
    Inherits Fennoren.GenericWrapper

#Region "Private DataFields"

    ''' <summary>
    ''' Each field backs the matching property and one column of the Groups table. It is filled
    ''' either by a setter or directly by SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_Groupname As String
    Private m_Grouppermissions As String
    Private m_Modules As String
    ''' <summary>
    ''' The Boolean field defaults to False, so a group reads as not disabled until a value is
    ''' loaded or set.
    ''' </summary>
    Private m_Disablegroup As Boolean
    Private m_Facpermissions As String

#End Region

#Region "Property Definitions"

    ''' <summary>
    ''' Every property here returns or stores its value only while IsAffected is False. Otherwise it
    ''' throws NoCurrentUserGroupException, not the authentication exception.
    ''' </summary>
    Public Property Groupname() As String
        Get
            If Not (IsAffected) Then
                Return m_Groupname
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                ' A pending expression for "@param_Groupname" blocks literal assignment with
                ' ExpressionFoundException, so one column never holds both.
                If ExpressionParams.ContainsKey("@param_Groupname") Then
                    Throw (New ExpressionFoundException("Groupname"))
                Else
                    ' Setting Groupname to "ops" stores the field and records
                    ' DirtyFields("Groupname") = "Groupname" and
                    ' AssignmentParams("@param_Groupname") = "ops". A second set overwrites both
                    ' entries.
                    m_Groupname = Value
                    DirtyFields("Groupname") = "Groupname"
                    AssignmentParams("@param_Groupname") = Value
                End If
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Set
    End Property

    Public Property Grouppermissions() As String
        Get
            If Not (IsAffected) Then
                Return m_Grouppermissions
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Grouppermissions") Then
                    Throw (New ExpressionFoundException("Grouppermissions"))
                Else
                    m_Grouppermissions = Value
                    DirtyFields("Grouppermissions") = "Grouppermissions"
                    AssignmentParams("@param_Grouppermissions") = Value
                End If
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Set
    End Property

    Public Property Modules() As String
        Get
            If Not (IsAffected) Then
                Return m_Modules
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Modules") Then
                    Throw (New ExpressionFoundException("Modules"))
                Else
                    m_Modules = Value
                    DirtyFields("Modules") = "Modules"
                    AssignmentParams("@param_Modules") = Value
                End If
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Disablegroup stores a Boolean, so AssignmentParams receives True or False rather than a
    ''' number.
    ''' </summary>
    Public Property Disablegroup() As Boolean
        Get
            If Not (IsAffected) Then
                Return m_Disablegroup
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Disablegroup") Then
                    Throw (New ExpressionFoundException("Disablegroup"))
                Else
                    m_Disablegroup = Value
                    DirtyFields("Disablegroup") = "Disablegroup"
                    AssignmentParams("@param_Disablegroup") = Value
                End If
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Set
    End Property

    Public Property Facpermissions() As String
        Get
            If Not (IsAffected) Then
                Return m_Facpermissions
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Facpermissions") Then
                    Throw (New ExpressionFoundException("Facpermissions"))
                Else
                    m_Facpermissions = Value
                    DirtyFields("Facpermissions") = "Facpermissions"
                    AssignmentParams("@param_Facpermissions") = Value
                End If
            Else
                Throw (New NoCurrentUserGroupException)
            End If
        End Set
    End Property

#End Region

#Region "Method Definitions"

#Region "Constructors"

    ''' <summary>
    ''' Constructor that will refer the DataConnection properties of the object to
    ''' the instance passed as parameter.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        ' The table name is "Groups" even though the class is named GenericUserGroup. It is
        ' assigned after the base constructor runs.
        Table = "Groups"
    End Sub

    ''' <summary>
    ''' Constructor that will refer the DataConnection properties of the object to
    ''' the instance passed as parameter, and set Condition
    ''' </summary>
    ''' <param name="Condition">Conditional clause to use</param>
    ''' <param name="Connection">Outside DbConnection to refer to</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Unlike the UserAuthentication class, this constructor has no IsLockRequired parameter.
        ' It passes only the Condition, Connection and Transaction to the base.
        MyBase.New(Condition, Connection, Transaction)
        Table = "Groups"
    End Sub

#End Region

    ''' <summary>
    ''' Convenience method to provide a way for clients to Set the 
    ''' values into the data object
    ''' </summary>
    ''' <param name="Reader">Data source for the field values</param>
    ''' <remarks>
    ''' Fields that contain DBNull leave the corresponding
    ''' value members unchanged
    ''' </remarks>

    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The reader must be on a row that has all five columns. GetOrdinal throws on a missing
        ' name, and fields read before that point stay overwritten.
        Try
            ' Values loaded here skip the setters, so they add no DirtyFields or AssignmentParams
            ' entries.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Groupname")) Then
                m_Groupname = Reader.GetValue(Reader.GetOrdinal("Groupname"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Grouppermissions")) Then
                m_Grouppermissions = Reader.GetValue(Reader.GetOrdinal("Grouppermissions"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Modules")) Then
                m_Modules = Reader.GetValue(Reader.GetOrdinal("Modules"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Disablegroup")) Then
                ' A numeric column converts implicitly to Boolean. For example, 0 loads as False
                ' and 1 loads as True.
                m_Disablegroup = Reader.GetValue(Reader.GetOrdinal("Disablegroup"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Facpermissions")) Then
                m_Facpermissions = Reader.GetValue(Reader.GetOrdinal("Facpermissions"))
            End If
        Catch Ex As Exception
            ' Any lookup or conversion failure is passed on to the caller as the same exception
            ' object.
            Throw (Ex)
        End Try
    End Sub

#End Region

End Class
