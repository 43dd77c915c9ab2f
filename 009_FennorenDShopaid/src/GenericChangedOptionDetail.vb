<Serializable()> MustInherit Public Class GenericChangedOptionDetail
    Inherits GenericWrapper

#Region "Field Members"
    ''' <summary>
    ''' Backing fields are written both by the setters and by SetFieldValuesToFieldMembers; only the
    ''' setters record changes.
    ''' </summary>
    Private m_OptionGroupId As Integer
    Private m_ParameterId As Integer
    Private m_UserName As String
    Private m_ChangedDate As Date
    Private m_ChangedDateTime As Date
    Private m_ChangedOptionType As Boolean
#End Region
#Region "Properties"
    Public Property OptionGroupId() As Integer
        Get
            ' The same IsAffected guard is repeated in every getter and setter of this class.
            If Not IsAffected Then
                Return m_OptionGroupId
            Else
                Throw New NoCurrentChangedOptionDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' This check comes before the field changes, so a rejected assignment leaves the
                ' field, DirtyFields and AssignmentParams as they were.
                If ExpressionParams.ContainsKey("@param_OptionGroupId") Then Throw New ExpressionFoundException("OptionGroupId")
                ' DirtyFields is keyed by the column name, so repeated sets keep one entry;
                ' setting 5 then 7 leaves one "OptionGroupId" mark and @param_OptionGroupId = 7.
                m_OptionGroupId = Value : DirtyFields("OptionGroupId") = "OptionGroupId"
                AssignmentParams("@param_OptionGroupId") = Value
            Else : Throw New NoCurrentChangedOptionDetailException
            End If
        End Set
    End Property
    Public Property ParameterId() As Integer
        Get
            If Not IsAffected Then
                Return m_ParameterId
            Else
                Throw New NoCurrentChangedOptionDetailException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ParameterId") Then Throw New ExpressionFoundException("ParameterId")
                m_ParameterId = Value : DirtyFields("ParameterId") = "ParameterId"
                AssignmentParams("@param_ParameterId") = Value
            Else : Throw New NoCurrentChangedOptionDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' String column; a Nothing value passes the guards and is stored in the field and
    ''' AssignmentParams like any other value.
    ''' </summary>
    Public Property UserName() As String
        Get
            If Not IsAffected Then
                Return m_UserName
            Else
                Throw New NoCurrentChangedOptionDetailException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_UserName") Then Throw New ExpressionFoundException("UserName")
                m_UserName = Value : DirtyFields("UserName") = "UserName"
                AssignmentParams("@param_UserName") = Value
            Else : Throw New NoCurrentChangedOptionDetailException
            End If
        End Set
    End Property
    Public Property ChangedDate() As Date
        Get
            If Not IsAffected Then
                Return m_ChangedDate
            Else
                Throw New NoCurrentChangedOptionDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChangedDate") Then Throw New ExpressionFoundException("ChangedDate")
                m_ChangedDate = Value : DirtyFields("ChangedDate") = "ChangedDate"
                AssignmentParams("@param_ChangedDate") = Value
            Else : Throw New NoCurrentChangedOptionDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept apart from ChangedDate, with its own parameter key and dirty mark, so either can be
    ''' assigned without the other.
    ''' </summary>
    Public Property ChangedDateTime() As Date
        Get
            If Not IsAffected Then
                Return m_ChangedDateTime
            Else
                Throw New NoCurrentChangedOptionDetailException
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChangedDateTime") Then Throw New ExpressionFoundException("ChangedDateTime")
                m_ChangedDateTime = Value : DirtyFields("ChangedDateTime") = "ChangedDateTime"
                AssignmentParams("@param_ChangedDateTime") = Value
            Else : Throw New NoCurrentChangedOptionDetailException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean column; False is also the field's default, so it is indistinguishable from an
    ''' unloaded or NULL column.
    ''' </summary>
    Public Property ChangedOptionType() As Boolean
        Get
            If Not IsAffected Then
                Return m_ChangedOptionType
            Else
                Throw New NoCurrentChangedOptionDetailException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ChangedOptionType") Then Throw New ExpressionFoundException("ChangedOptionType")
                m_ChangedOptionType = Value : DirtyFields("ChangedOptionType") = "ChangedOptionType"
                AssignmentParams("@param_ChangedOptionType") = Value
            Else : Throw New NoCurrentChangedOptionDetailException
            End If
        End Set
    End Property
#End Region
#Region "Methods"
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' Table is assigned only after MyBase.New returns, so the base constructor runs before the
        ' table name is set here.
        MyBase.New(Connection, Transaction) : MyBase.Table = "ChangedOptionDetails"
    End Sub
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition and IsLockRequired are passed through unchanged; the lock flag defaults to
        ' False.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired) : MyBase.Table = "ChangedOptionDetails"
    End Sub
    ''' <summary>
    ''' Overridable so subclasses can load extra columns. A NULL column leaves its field unchanged,
    ''' e.g. 0, Nothing or False on a fresh object. GetOrdinal throws if a named column is absent
    ''' from the reader's result set.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("OptionGroupId")) Then m_OptionGroupId = CType(Reader.GetValue(Reader.GetOrdinal("OptionGroupId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ParameterId")) Then m_ParameterId = CType(Reader.GetValue(Reader.GetOrdinal("ParameterId")), Integer)
            If Not Reader.IsDBNull(Reader.GetOrdinal("UserName")) Then m_UserName = CType(Reader.GetValue(Reader.GetOrdinal("UserName")), String)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedDate")) Then m_ChangedDate = CType(Reader.GetValue(Reader.GetOrdinal("ChangedDate")), Date)
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedDateTime")) Then m_ChangedDateTime = CType(Reader.GetValue(Reader.GetOrdinal("ChangedDateTime")), Date)
            ' CType from Object also accepts a numeric value here, turning any nonzero number into
            ' True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChangedOptionType")) Then m_ChangedOptionType = CType(Reader.GetValue(Reader.GetOrdinal("ChangedOptionType")), Boolean)
        Catch Ex As Exception : Throw Ex
        End Try
    End Sub
#End Region
End Class
