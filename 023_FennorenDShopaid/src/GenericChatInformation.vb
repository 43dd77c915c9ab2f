<Serializable()>
Public MustInherit Class GenericChatInformation
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' Loading skips DBNull columns, so on a new object a Message or ToUser read as DBNull stays
    ''' Nothing and MessageReceived stays False.
    ''' </summary>
    Private m_ChatDate As Date
    Private m_FromUser As String
    Private m_Message As String
    Private m_ToUser As String
    Private m_MessageReceived As Boolean

    Public Property ChatDate() As Date
        Get
            If Not IsAffected Then
                Return m_ChatDate
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Get
        Set(ByVal Value As Date)
            If Not IsAffected Then
                ' The key tested is the same "@param_ChatDate" key the setter would write to
                ' AssignmentParams, so this setter cannot add an assignment for a column that
                ' already has an expression.
                If ExpressionParams.ContainsKey("@param_ChatDate") Then
                    Throw (New Fennoren.ExpressionFoundException("ChatDate"))
                Else
                    m_ChatDate = Value
                    DirtyFields("ChatDate") = "ChatDate"
                    AssignmentParams("@param_ChatDate") = Value
                End If
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Set
    End Property

    Public Property FromUser() As String
        Get
            If Not IsAffected Then
                Return m_FromUser
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FromUser") Then
                    Throw (New Fennoren.ExpressionFoundException("FromUser"))
                Else
                    m_FromUser = Value
                    DirtyFields("FromUser") = "FromUser"
                    AssignmentParams("@param_FromUser") = Value
                End If
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Set
    End Property

    Public Property Message() As String
        Get
            If Not IsAffected Then
                Return m_Message
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Message") Then
                    Throw (New Fennoren.ExpressionFoundException("Message"))
                Else
                    m_Message = Value
                    DirtyFields("Message") = "Message"
                    AssignmentParams("@param_Message") = Value
                End If
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Set
    End Property

    Public Property ToUser() As String
        Get
            If Not IsAffected Then
                Return m_ToUser
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ToUser") Then
                    Throw (New Fennoren.ExpressionFoundException("ToUser"))
                Else
                    m_ToUser = Value
                    DirtyFields("ToUser") = "ToUser"
                    AssignmentParams("@param_ToUser") = Value
                End If
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Set
    End Property

    Public Property MessageReceived() As Boolean
        Get
            If Not IsAffected Then
                Return m_MessageReceived
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_MessageReceived") Then
                    Throw (New Fennoren.ExpressionFoundException("MessageReceived"))
                Else
                    ' No comparison with the current value is made. Assigning the value the field
                    ' already holds still marks MessageReceived in DirtyFields and queues it in
                    ' AssignmentParams.
                    m_MessageReceived = Value
                    DirtyFields("MessageReceived") = "MessageReceived"
                    AssignmentParams("@param_MessageReceived") = Value
                End If
            Else
                Throw (New NoCurrentChatInformationException())
            End If
        End Set
    End Property

    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is assigned after the base constructor has run with the connection and
        ' the optional transaction.
        Table = "ChatInformation"

    End Sub

    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ChatInformation"
    End Sub

    ''' <summary>
    ''' Fills the fields from the reader's current row by column name, converting each non-null
    ''' value with CType, and leaves the change tracking as it was.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChatDate")) Then
                m_ChatDate = CType(Reader.GetValue(Reader.GetOrdinal("ChatDate")), Date)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromUser")) Then
                m_FromUser = CType(Reader.GetValue(Reader.GetOrdinal("FromUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Message")) Then
                m_Message = CType(Reader.GetValue(Reader.GetOrdinal("Message")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToUser")) Then
                m_ToUser = CType(Reader.GetValue(Reader.GetOrdinal("ToUser")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MessageReceived")) Then
                m_MessageReceived = CType(Reader.GetValue(Reader.GetOrdinal("MessageReceived")), Boolean)
            End If
        Catch e As System.IndexOutOfRangeException
            ' A missing column surfaces as IndexOutOfRangeException from GetOrdinal. The reader is
            ' closed and the error becomes an ApplicationException that names the table.
            Reader.Close()
            Throw (New System.ApplicationException("The Field " & e.Message & " does not exist in table " & Table))
        Catch e As System.Exception
            ' Other errors also close the reader first, then the same exception object is thrown
            ' again.
            Reader.Close()
            Throw (e)
        End Try
    End Sub
End Class
