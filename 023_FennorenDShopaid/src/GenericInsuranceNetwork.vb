' Base of 025's InsuranceNetwork, written from its callers (the 025 class and the code that uses it)
' after the pattern of the other Generic* row classes:
' a row of the InsuranceNetwork table.

<Serializable()> _
Public MustInherit Class GenericInsuranceNetwork
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Copies one result row into the private members, looking each column up by name, so the
    ''' column order in the query does not matter. A NULL column is skipped and its member keeps
    ''' whatever it held before. On a fresh object that is the type default: 0, Nothing, False or
    ''' DateTime's default value. Any failure closes the reader before the exception leaves, so the
    ''' caller cannot read further rows from it after an error.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim FieldOrdinal As Integer
            ' GetOrdinal throws IndexOutOfRangeException when the name is not a column of the
            ' result set, and that case goes to the first Catch below.
            FieldOrdinal = Reader.GetOrdinal("NetworkCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' CType from Object uses VB's runtime conversion, so a numeric column of another
                ' type still converts. For example, a Decimal 2.5 becomes 2, because a tie rounds
                ' to the even integer.
                Me.m_NetworkCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("NetworkID")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A string member can hold Nothing, but only the NULL check leads there; a stored
                ' empty text is kept as an empty string.
                Me.m_NetworkID = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("NetworkName")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_NetworkName = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("InsuranceCompanyCode")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_InsuranceCompanyCode = CType(Reader.GetValue(FieldOrdinal), Integer)
            End If
            FieldOrdinal = Reader.GetOrdinal("IsActive")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' A numeric column converts as well: any non-zero value gives True and 0 gives
                ' False.
                Me.m_IsActive = CType(Reader.GetValue(FieldOrdinal), Boolean)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreatedByUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_CreatedByUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("CreationDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                ' Only a NULL check guards this. A value that cannot become a DateTime, such as
                ' text that is not a date, makes CType throw InvalidCastException, which the
                ' second Catch handles.
                Me.m_CreationDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedByUser")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedByUser = CType(Reader.GetValue(FieldOrdinal), String)
            End If
            FieldOrdinal = Reader.GetOrdinal("ModifiedDate")
            If (Not Reader.IsDBNull(FieldOrdinal)) Then
                Me.m_ModifiedDate = CType(Reader.GetValue(FieldOrdinal), DateTime)
            End If
        Catch ex As IndexOutOfRangeException
            ' The reader is closed first, so the new exception leaves with it already closed. The
            ' message joins the original exception text with Me.Table to name the table being
            ' loaded.
            Reader.Close()
            Throw New System.ApplicationException("The Field " + ex.Message + " does not exist in table " + Me.Table)
        Catch ex As Exception
            ' Every other error, including a failed conversion above, is passed on after the same
            ' close.
            Reader.Close()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Backing values for the public properties. SetFieldValuesToFieldMembers or the setters fill
    ''' them, and each property reads and writes only its own member.
    ''' </summary>
    Private m_NetworkCode As Integer
    Private m_NetworkID As String
    Private m_NetworkName As String
    Private m_InsuranceCompanyCode As Integer
    Private m_IsActive As Boolean
    Private m_CreatedByUser As String
    Private m_CreationDate As DateTime
    Private m_ModifiedByUser As String
    Private m_ModifiedDate As DateTime

    ''' <summary>
    ''' Hands the connection and the optional transaction to the base, then names the table. Table
    ''' is assigned only after MyBase.New has returned, so anything the base constructor does runs
    ''' before this class has set it.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "InsuranceNetwork"
    End Sub

    ''' <summary>
    ''' This variant also passes a Condition string and a lock flag that defaults to False to the
    ''' base, then sets the table name the same way.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "InsuranceNetwork"
    End Sub

    ''' <summary>
    ''' Every property here follows one pattern. Both accessors throw
    ''' NoCurrentInsuranceNetworkException whenever IsAffected is true, and the getter returns only
    ''' the cached member, with no database read.
    ''' </summary>
    Public Property NetworkCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                NetworkCode = Me.m_NetworkCode
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                ' A pending expression under the same parameter key blocks a plain value, so the
                ' field cannot carry both. The check runs before anything changes, so a refused
                ' set leaves the member and both dictionaries as they were.
                If (Me.ExpressionParams.ContainsKey("@param_NetworkCode")) Then
                    Throw New ExpressionFoundException("NetworkCode")
                Else
                    Me.m_NetworkCode = Value
                    ' The field name marks the column as changed, and the value is stored under
                    ' "@param_NetworkCode". Both are written by key, so setting the property twice
                    ' leaves one entry that holds the later value.
                    Me.DirtyFields("NetworkCode") = ("NetworkCode")
                    Me.AssignmentParams("@param_NetworkCode") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetworkID is text, unlike the integer NetworkCode. Nothing is accepted and is recorded the
    ''' same way as any other value.
    ''' </summary>
    Public Property NetworkID() As String
        Get
            If (Not Me.IsAffected) Then
                NetworkID = Me.m_NetworkID
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_NetworkID")) Then
                    Throw New ExpressionFoundException("NetworkID")
                Else
                    ' The member is assigned only after both checks have passed, so the member and
                    ' the recorded parameter change together.
                    Me.m_NetworkID = Value
                    Me.DirtyFields("NetworkID") = ("NetworkID")
                    Me.AssignmentParams("@param_NetworkID") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' NetworkName accepts any string; this class makes no length or emptiness check.
    ''' </summary>
    Public Property NetworkName() As String
        Get
            If (Not Me.IsAffected) Then
                NetworkName = Me.m_NetworkName
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_NetworkName")) Then
                    Throw New ExpressionFoundException("NetworkName")
                Else
                    Me.m_NetworkName = Value
                    Me.DirtyFields("NetworkName") = ("NetworkName")
                    Me.AssignmentParams("@param_NetworkName") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the column was NULL at load time, a fresh object reads 0 here, which the property cannot
    ''' tell apart from a stored 0.
    ''' </summary>
    Public Property InsuranceCompanyCode() As Integer
        Get
            If (Not Me.IsAffected) Then
                InsuranceCompanyCode = Me.m_InsuranceCompanyCode
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_InsuranceCompanyCode")) Then
                    Throw New ExpressionFoundException("InsuranceCompanyCode")
                Else
                    Me.m_InsuranceCompanyCode = Value
                    Me.DirtyFields("InsuranceCompanyCode") = ("InsuranceCompanyCode")
                    Me.AssignmentParams("@param_InsuranceCompanyCode") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' If the column was NULL at load time, a fresh object reads False here, the same as a stored
    ''' False.
    ''' </summary>
    Public Property IsActive() As Boolean
        Get
            If (Not Me.IsAffected) Then
                IsActive = Me.m_IsActive
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_IsActive")) Then
                    Throw New ExpressionFoundException("IsActive")
                Else
                    Me.m_IsActive = Value
                    Me.DirtyFields("IsActive") = ("IsActive")
                    Me.AssignmentParams("@param_IsActive") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The audit fields below are ordinary settable values. Nothing in this class fills them by
    ''' itself, so a caller that wants them recorded must set them.
    ''' </summary>
    Public Property CreatedByUser() As String
        Get
            If (Not Me.IsAffected) Then
                CreatedByUser = Me.m_CreatedByUser
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreatedByUser")) Then
                    Throw New ExpressionFoundException("CreatedByUser")
                Else
                    Me.m_CreatedByUser = Value
                    Me.DirtyFields("CreatedByUser") = ("CreatedByUser")
                    Me.AssignmentParams("@param_CreatedByUser") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' DateTime is a value type, so this never holds Nothing; a NULL column leaves DateTime's
    ''' default value in a fresh object.
    ''' </summary>
    Public Property CreationDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                CreationDate = Me.m_CreationDate
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_CreationDate")) Then
                    Throw New ExpressionFoundException("CreationDate")
                Else
                    Me.m_CreationDate = Value
                    Me.DirtyFields("CreationDate") = ("CreationDate")
                    Me.AssignmentParams("@param_CreationDate") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' This class spells the name with a capital B, and the same spelling goes into the dirty field
    ''' name and the parameter key.
    ''' </summary>
    Public Property ModifiedByUser() As String
        Get
            If (Not Me.IsAffected) Then
                ModifiedByUser = Me.m_ModifiedByUser
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As String)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedByUser")) Then
                    Throw New ExpressionFoundException("ModifiedByUser")
                Else
                    Me.m_ModifiedByUser = Value
                    Me.DirtyFields("ModifiedByUser") = ("ModifiedByUser")
                    Me.AssignmentParams("@param_ModifiedByUser") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

    Public Property ModifiedDate() As DateTime
        Get
            If (Not Me.IsAffected) Then
                ModifiedDate = Me.m_ModifiedDate
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Get
        Set(ByVal Value As DateTime)
            If (Not Me.IsAffected()) Then
                If (Me.ExpressionParams.ContainsKey("@param_ModifiedDate")) Then
                    Throw New ExpressionFoundException("ModifiedDate")
                Else
                    Me.m_ModifiedDate = Value
                    Me.DirtyFields("ModifiedDate") = ("ModifiedDate")
                    Me.AssignmentParams("@param_ModifiedDate") = Value
                End If
            Else
                Throw New NoCurrentInsuranceNetworkException
            End If
        End Set
    End Property

End Class
