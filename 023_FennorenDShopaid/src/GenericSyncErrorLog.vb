' Wraps one row of the SyncErrorLog table as an abstract base that subclasses build on. Rows come
' in through SetFieldValuesToFieldMembers, which copies reader columns into the private members.
' Each property setter updates its member and also stages the new value in the base-class
' collections DirtyFields and AssignmentParams under the key "@param_<name>". Every getter and
' setter first checks the inherited IsAffected flag and throws NoCurrentSyncErrorLogException when
' it is True, so the properties can only be used while it is False. A setter also refuses a field
' already present in ExpressionParams, so a column is never given both an expression and a plain
' value.
Imports System.Data

''' <summary>
''' MustInherit with only Protected constructors, so instances exist only as subclasses.
''' Serializable means the private members below are included when the object is serialized.
''' </summary>
<Serializable()> Public MustInherit Class GenericSyncErrorLog
        Inherits GenericWrapper

#Region "Field Members"
        ''' <summary>
        ''' Backing values for the six columns. They are filled either by the reader method or by
        ''' the setters, and stay at their type defaults (0, Nothing, #1/1/0001#) until one of those
        ''' runs.
        ''' </summary>
        Private m_ID As Integer
        Private m_ErrorType As Integer
        Private m_TransactionMaster As String
        Private m_ErrorDescription As String
        Private m_ErrDate As Date
        Private m_UserName As String
#End Region

#Region "Field Properties"
        Public Property ID() As Integer
            Get
                ' Reading is blocked whenever IsAffected is True. Otherwise the member is returned
                ' as held, with no database access.
                If (Not IsAffected) Then
                    ID = m_ID
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If (Not IsAffected) Then
                    ' Checked before anything is changed, so a rejected assignment leaves the
                    ' member, DirtyFields and AssignmentParams untouched.
                    If (ExpressionParams.ContainsKey("@param_ID")) Then
                        Throw New ExpressionFoundException("ID")
                    End If
                    m_ID = Value
                    ' DirtyFields stores the field name as both key and value. Assigning the same
                    ' field again overwrites that entry rather than adding a second one.
                    DirtyFields("ID") = "ID"
                    AssignmentParams.Item("@param_ID") = Value
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Set
        End Property
        Public Property ErrorType() As Integer
            Get
                If (Not IsAffected) Then
                    ErrorType = m_ErrorType
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Get
            Set(ByVal Value As Integer)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_ErrorType")) Then
                        Throw New ExpressionFoundException("ErrorType")
                    End If
                    m_ErrorType = Value
                    ' Example: ErrorType = 3 then ErrorType = 5 leaves m_ErrorType at 5, a single
                    ' DirtyFields entry "ErrorType", and AssignmentParams("@param_ErrorType") = 5.
                    DirtyFields("ErrorType") = "ErrorType"
                    AssignmentParams.Item("@param_ErrorType") = Value
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Set
        End Property
        Public Property TransactionMaster() As String
            Get
                If (Not IsAffected) Then
                    TransactionMaster = m_TransactionMaster
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_TransactionMaster")) Then
                        Throw New ExpressionFoundException("TransactionMaster")
                    End If
                    m_TransactionMaster = Value
                    DirtyFields("TransactionMaster") = "TransactionMaster"
                    ' A Nothing string is stored exactly as given. No conversion to an empty
                    ' string or DBNull happens in this setter.
                    AssignmentParams.Item("@param_TransactionMaster") = Value
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Set
        End Property
        Public Property ErrorDescription() As String
            Get
                If (Not IsAffected) Then
                    ErrorDescription = m_ErrorDescription
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_ErrorDescription")) Then
                        Throw New ExpressionFoundException("ErrorDescription")
                    End If
                    m_ErrorDescription = Value
                    DirtyFields("ErrorDescription") = "ErrorDescription"
                    AssignmentParams.Item("@param_ErrorDescription") = Value
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Set
        End Property
        Public Property ErrDate() As Date
            Get
                If (Not IsAffected) Then
                    ErrDate = m_ErrDate
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Get
            Set(ByVal Value As Date)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_ErrDate")) Then
                        Throw New ExpressionFoundException("ErrDate")
                    End If
                    m_ErrDate = Value
                    DirtyFields("ErrDate") = "ErrDate"
                    AssignmentParams.Item("@param_ErrDate") = Value
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Set
        End Property
        Public Property UserName() As String
            Get
                If (Not IsAffected) Then
                    UserName = m_UserName
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Get
            Set(ByVal Value As String)
                If (Not IsAffected) Then
                    If (ExpressionParams.ContainsKey("@param_UserName")) Then
                        Throw New ExpressionFoundException("UserName")
                    End If
                    m_UserName = Value
                    DirtyFields("UserName") = "UserName"
                    AssignmentParams.Item("@param_UserName") = Value
                Else
                    Throw New NoCurrentSyncErrorLogException()
                End If
            End Set
        End Property
#End Region

#Region "Contructors"

        ''' <summary>
        ''' VB requires MyBase.New to be the first statement, so Table is assigned only after the
        ''' base constructor has returned. "SyncErrorLog" is the name the missing-column message
        ''' below reports.
        ''' </summary>
        Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            Me.Table = "SyncErrorLog"
        End Sub

        ''' <summary>
        ''' Condition and IsLockRequired are passed unchanged to GenericWrapper. Table is then fixed
        ''' exactly as in the other constructor.
        ''' </summary>
        Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            Me.Table = "SyncErrorLog"
        End Sub

#End Region

#Region "Database Methods"
        ''' <summary>
        ''' Fills the database fields into the object if Database Reader is passed
        ''' </summary>
        ''' <param name="Reader">Database Reader for filling</param>
        ''' <remarks>This method fills the Database fields for SyncErrorLog</remarks>
        Protected Overridable Overloads Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                ' GetOrdinal looks each column up by name twice per line. A NULL column is
                ' skipped, leaving the member at its earlier value rather than resetting it.
                ' GetValue returns Object, which is converted implicitly to the member's type.
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ID"))) Then m_ID = Reader.GetValue(Reader.GetOrdinal("ID"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ErrorType"))) Then m_ErrorType = Reader.GetValue(Reader.GetOrdinal("ErrorType"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("TransactionMaster"))) Then m_TransactionMaster = Reader.GetValue(Reader.GetOrdinal("TransactionMaster"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ErrorDescription"))) Then m_ErrorDescription = Reader.GetValue(Reader.GetOrdinal("ErrorDescription"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("ErrDate"))) Then m_ErrDate = Reader.GetValue(Reader.GetOrdinal("ErrDate"))
                If (Not Reader.IsDBNull(Reader.GetOrdinal("UserName"))) Then m_UserName = Reader.GetValue(Reader.GetOrdinal("UserName"))
            Catch ex As IndexOutOfRangeException
                ' IDataReader.GetOrdinal raises IndexOutOfRangeException for an unknown column
                ' name. This branch therefore means the result set lacks one of the six columns,
                ' and the reader is closed before the new exception is thrown.
                Reader.Close()
                Throw New ApplicationException("The Field " & ex.Message & " does not exist in table " & Me.Table)
            Catch ex As Exception
                ' Any other failure, such as a value that cannot be converted to the member's
                ' type, also closes the reader. On success the reader is left open for the caller.
                Reader.Close()
                Throw ex
            End Try
        End Sub
#End Region

    End Class
