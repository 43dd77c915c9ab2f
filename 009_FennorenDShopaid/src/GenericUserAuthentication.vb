''' <summary>Generic Table UserAuthentication interface definition for the class hierarchy</summary>
<Serializable()> _
Public MustInherit Class GenericUserAuthentication
    Inherits Fennoren.GenericWrapper

#Region "Private DataFields"

    ''' <summary>
    ''' Each field backs the property of the same name and mirrors one column of the
    ''' UserAuthentication table. The setters below also record changes for the base wrapper, but
    ''' SetFieldValuesToFieldMembers writes these fields directly.
    ''' </summary>
    Private m_UserName As String
    Private m_AccessDate As DateTime
    Private m_AccessTime As DateTime
    Private m_Loginuser As String
    Private m_Remarks As String
    ''' <summary>
    ''' ModuleId and Reason are Short, so any value loaded into them must fit in -32768 to 32767.
    ''' </summary>
    Private m_ModuleId As Short
    Private m_Reason As Short
    ''' <summary>
    ''' RefNo, like the other String fields, stays Nothing until a reader or setter assigns it. A
    ''' DBNull column never replaces that.
    ''' </summary>
    Private m_RefNo As String
    ''' <summary>
    ''' An unassigned DateTime field holds DateTime.MinValue, the type's default. The getter returns
    ''' that value when the column was DBNull and nothing was ever set.
    ''' </summary>
    Private m_RefDate As DateTime
    ''' <summary>
    ''' MasterType, SeriesTransID, OptionGroupID and ParameterID are 32-bit Integer fields and read
    ''' as 0 until assigned.
    ''' </summary>
    Private m_MasterType As Integer
    Private m_MasterCode As String
    Private m_MasterName As String
    Private m_SeriesTransID As Integer
    Private m_OptionGroupID As Integer
    Private m_ParameterID As Integer

#End Region

#Region "Property Definitions"


    ''' <summary>
    ''' Every property in this class uses the same guard. Reads and writes are allowed only while
    ''' the inherited IsAffected flag is False. Whenever it is True, both the getter and the setter
    ''' throw NoCurrentUserAuthenticationException.
    ''' </summary>
    Public Property UserName() As String
        Get
            ' The getter returns the cached field as last loaded or assigned and never goes back
            ' to the database.
            If Not (IsAffected) Then
                Return m_UserName
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                ' If ExpressionParams already holds "@param_UserName", a plain value assignment is
                ' refused with ExpressionFoundException. This means one column never carries both
                ' an expression and a literal value.
                If ExpressionParams.ContainsKey("@param_UserName") Then
                    Throw (New ExpressionFoundException("UserName"))
                Else
                    ' Three updates happen together: the field, the DirtyFields entry keyed by the
                    ' property name, and the AssignmentParams entry keyed by the parameter name.
                    ' For example, setting UserName to "abc" leaves DirtyFields("UserName") =
                    ' "UserName" and AssignmentParams("@param_UserName") = "abc". Setting it again
                    ' overwrites both entries, so only the last value is kept.
                    m_UserName = Value
                    ' The strings "UserName" and "@param_UserName" identify the column in the
                    ' collected entries. They must stay in step with the property and with the
                    ' column name used when loading.
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams("@param_UserName") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' AccessDate and AccessTime are separate DateTime columns. Each keeps a full DateTime value,
    ''' and neither setter trims off the date or time part.
    ''' </summary>
    Public Property AccessDate() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_AccessDate
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then
                ' This is the same expression check as UserName, but keyed on "@param_AccessDate".
                ' The property name is passed to the exception so the caller can see which column
                ' conflicted.
                If ExpressionParams.ContainsKey("@param_AccessDate") Then
                    Throw (New ExpressionFoundException("AccessDate"))
                Else
                    m_AccessDate = Value
                    DirtyFields("AccessDate") = "AccessDate"
                    AssignmentParams("@param_AccessDate") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property AccessTime() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_AccessTime
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AccessTime") Then
                    Throw (New ExpressionFoundException("AccessTime"))
                Else
                    m_AccessTime = Value
                    DirtyFields("AccessTime") = "AccessTime"
                    AssignmentParams("@param_AccessTime") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Loginuser column is a separate String from UserName. Each has its own dirty entry and
    ''' parameter key, so setting one never marks the other.
    ''' </summary>
    Public Property Loginuser() As String
        Get
            If Not (IsAffected) Then
                Return m_Loginuser
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Loginuser") Then
                    Throw (New ExpressionFoundException("Loginuser"))
                Else
                    m_Loginuser = Value
                    DirtyFields("Loginuser") = "Loginuser"
                    AssignmentParams("@param_Loginuser") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property Remarks() As String
        Get
            If Not (IsAffected) Then
                Return m_Remarks
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Remarks") Then
                    Throw (New ExpressionFoundException("Remarks"))
                Else
                    m_Remarks = Value
                    DirtyFields("Remarks") = "Remarks"
                    AssignmentParams("@param_Remarks") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Value is typed Short, so a caller holding an Integer must narrow it before assigning.
    ''' AssignmentParams receives the Short as given.
    ''' </summary>
    Public Property ModuleId() As Short
        Get
            If Not (IsAffected) Then
                Return m_ModuleId
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As Short)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ModuleId") Then
                    Throw (New ExpressionFoundException("ModuleId"))
                Else
                    m_ModuleId = Value
                    DirtyFields("ModuleId") = "ModuleId"
                    AssignmentParams("@param_ModuleId") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property Reason() As Short
        Get
            If Not (IsAffected) Then
                Return m_Reason
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As Short)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Reason") Then
                    Throw (New ExpressionFoundException("Reason"))
                Else
                    m_Reason = Value
                    DirtyFields("Reason") = "Reason"
                    AssignmentParams("@param_Reason") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property RefNo() As String
        Get
            If Not (IsAffected) Then
                Return m_RefNo
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_RefNo") Then
                    Throw (New ExpressionFoundException("RefNo"))
                Else
                    m_RefNo = Value
                    DirtyFields("RefNo") = "RefNo"
                    AssignmentParams("@param_RefNo") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property RefDate() As DateTime
        Get
            If Not (IsAffected) Then
                Return m_RefDate
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As DateTime)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_RefDate") Then
                    Throw (New ExpressionFoundException("RefDate"))
                Else
                    m_RefDate = Value
                    DirtyFields("RefDate") = "RefDate"
                    AssignmentParams("@param_RefDate") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' MasterType, MasterCode and MasterName are independent properties. Setting one adds only its
    ''' own DirtyFields and AssignmentParams entries.
    ''' </summary>
    Public Property MasterType() As Integer
        Get
            If Not (IsAffected) Then
                Return m_MasterType
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_MasterType") Then
                    Throw (New ExpressionFoundException("MasterType"))
                Else
                    m_MasterType = Value
                    DirtyFields("MasterType") = "MasterType"
                    AssignmentParams("@param_MasterType") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property MasterCode() As String
        Get
            If Not (IsAffected) Then
                Return m_MasterCode
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_MasterCode") Then
                    Throw (New ExpressionFoundException("MasterCode"))
                Else
                    m_MasterCode = Value
                    DirtyFields("MasterCode") = "MasterCode"
                    AssignmentParams("@param_MasterCode") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property MasterName() As String
        Get
            If Not (IsAffected) Then
                Return m_MasterName
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As String)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_MasterName") Then
                    Throw (New ExpressionFoundException("MasterName"))
                Else
                    m_MasterName = Value
                    DirtyFields("MasterName") = "MasterName"
                    AssignmentParams("@param_MasterName") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property SeriesTransID() As Integer
        Get
            If Not (IsAffected) Then
                Return m_SeriesTransID
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SeriesTransID") Then
                    Throw (New ExpressionFoundException("SeriesTransID"))
                Else
                    m_SeriesTransID = Value
                    DirtyFields("SeriesTransID") = "SeriesTransID"
                    AssignmentParams("@param_SeriesTransID") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    Public Property OptionGroupID() As Integer
        Get
            If Not (IsAffected) Then
                Return m_OptionGroupID
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OptionGroupID") Then
                    Throw (New ExpressionFoundException("OptionGroupID"))
                Else
                    m_OptionGroupID = Value
                    DirtyFields("OptionGroupID") = "OptionGroupID"
                    AssignmentParams("@param_OptionGroupID") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the last of the fifteen properties. It uses the same IsAffected guard and expression
    ''' check as the rest.
    ''' </summary>
    Public Property ParameterID() As Integer
        Get
            If Not (IsAffected) Then
                Return m_ParameterID
            Else
                Throw (New NoCurrentUserAuthenticationException)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not (IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ParameterID") Then
                    Throw (New ExpressionFoundException("ParameterID"))
                Else
                    m_ParameterID = Value
                    DirtyFields("ParameterID") = "ParameterID"
                    AssignmentParams("@param_ParameterID") = Value
                End If
            Else
                Throw (New NoCurrentUserAuthenticationException)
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

        ' VB requires MyBase.New to come first, so Table is set only after the base constructor
        ' has returned. Nothing run inside the base constructor can see the table name
        ' "UserAuthentication".
        MyBase.New(Connection, Transaction)
        Table = "UserAuthentication"
    End Sub

    ''' <summary>
    ''' Constructor that will refer the DataConnection properties of the object to
    ''' the instance passed as parameter, and set Condition
    ''' </summary>
    ''' <param name="Condition">Conditional clause to use</param>
    ''' <param name="Connection">Outside DbConnection to refer to</param>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are passed straight to the base. When left at
        ' their defaults, Transaction is Nothing and IsLockRequired is False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "UserAuthentication"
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
        ' The reader must already be positioned on a row. Each column is found by name through
        ' GetOrdinal, so a result set that lacks any of the fifteen columns throws partway
        ' through. Fields read before that point stay overwritten.
        Try
            ' Loading bypasses the setters and the IsAffected guard. DirtyFields and
            ' AssignmentParams are left untouched, so loaded values never appear as pending
            ' changes.
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then
                m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AccessDate")) Then
                ' GetValue returns Object, which is converted implicitly to the field's type. A
                ' date column loads as is, and a value that cannot convert to DateTime throws.
                m_AccessDate = Reader.GetValue(Reader.GetOrdinal("AccessDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AccessTime")) Then
                m_AccessTime = Reader.GetValue(Reader.GetOrdinal("AccessTime"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Loginuser")) Then
                m_Loginuser = Reader.GetValue(Reader.GetOrdinal("Loginuser"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Remarks")) Then
                m_Remarks = Reader.GetValue(Reader.GetOrdinal("Remarks"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleId")) Then
                ' The Object value is narrowed to Short. For example, a stored 12 loads as 12,
                ' while a stored 40000 cannot fit and the conversion throws.
                m_ModuleId = Reader.GetValue(Reader.GetOrdinal("ModuleId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reason")) Then
                m_Reason = Reader.GetValue(Reader.GetOrdinal("Reason"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefNo")) Then
                m_RefNo = Reader.GetValue(Reader.GetOrdinal("RefNo"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("RefDate")) Then
                m_RefDate = Reader.GetValue(Reader.GetOrdinal("RefDate"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterType")) Then
                m_MasterType = Reader.GetValue(Reader.GetOrdinal("MasterType"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterCode")) Then
                m_MasterCode = Reader.GetValue(Reader.GetOrdinal("MasterCode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MasterName")) Then
                m_MasterName = Reader.GetValue(Reader.GetOrdinal("MasterName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SeriesTransID")) Then
                m_SeriesTransID = Reader.GetValue(Reader.GetOrdinal("SeriesTransID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupID")) Then
                m_OptionGroupID = Reader.GetValue(Reader.GetOrdinal("OptionGroupID"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterID")) Then
                m_ParameterID = Reader.GetValue(Reader.GetOrdinal("ParameterID"))
            End If

        Catch Ex As Exception
            ' Any failure, such as a missing column or a failed conversion, reaches the caller as
            ' the same exception object.
            Throw (Ex)
        End Try
    End Sub

#End Region

End Class
