' Maps one row of the ChatInformation table (ChatDate, FromUser, Message, ToUser, MessageReceived)
' onto private fields on top of Fennoren.GenericWrapper. SetFieldValuesToFieldMembers loads a
' reader row straight into the fields. Each property setter changes its field and also records the
' change in the base class's DirtyFields and AssignmentParams collections, under the column name
' and an "@param_" key. Every accessor first checks IsAffected and throws
' NoCurrentChatInformationException when it is True, so reads and writes need that flag to be
' False.
#Region " ChatInformation Class "

<Serializable()> _
Public MustInherit Class GenericChatInformation
    Inherits Fennoren.GenericWrapper

#Region " ChatInformation Class Member Declarations "
    ''' <summary>
    ''' Backing fields hold the last loaded or assigned values. A new instance starts at the type
    ''' defaults (#1/1/0001#, Nothing, False) until a row or a setter fills them.
    ''' </summary>
    Private m_ChatDate As DateTime
    Private m_FromUser As String
    Private m_Message As String
    Private m_ToUser As String
    Private m_MessageReceived As Boolean
#End Region

#Region " ChatInformation Class Public Properties "

    Public Property ChatDate() As DateTime
        Get
            If Not Me.IsAffected Then
                Return m_ChatDate
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Get

        Set(ByVal Value As DateTime)
            If Not Me.IsAffected Then
                ' The check runs before any state changes, so a rejected assignment leaves the
                ' field, DirtyFields and AssignmentParams as they were.
                If Me.ExpressionParams.ContainsKey("@param_ChatDate") Then
                    Throw New ExpressionFoundException("ChatDate")
                Else
                    m_ChatDate = Value
                    ' DirtyFields is keyed by the column name, so setting ChatDate twice leaves
                    ' one entry, and AssignmentParams keeps only the latest value.
                    Me.DirtyFields.Item("ChatDate") = "ChatDate"
                    Me.AssignmentParams.Item("@param_ChatDate") = Value
                End If
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Set
    End Property

    Public Property FromUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_FromUser
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FromUser") Then
                    Throw New ExpressionFoundException("FromUser")
                Else
                    m_FromUser = Value
                    Me.DirtyFields.Item("FromUser") = "FromUser"
                    Me.AssignmentParams.Item("@param_FromUser") = Value
                End If
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Set
    End Property

    Public Property Message() As String
        Get
            If Not Me.IsAffected Then
                Return m_Message
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Message") Then
                    Throw New ExpressionFoundException("Message")
                Else
                    m_Message = Value
                    Me.DirtyFields.Item("Message") = "Message"
                    Me.AssignmentParams.Item("@param_Message") = Value
                End If
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Set
    End Property

    Public Property ToUser() As String
        Get
            If Not Me.IsAffected Then
                Return m_ToUser
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Get

        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ToUser") Then
                    Throw New ExpressionFoundException("ToUser")
                Else
                    m_ToUser = Value
                    Me.DirtyFields.Item("ToUser") = "ToUser"
                    Me.AssignmentParams.Item("@param_ToUser") = Value
                End If
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' MessageReceived is a Boolean, so an unloaded instance or a NULL column reads back as False
    ''' rather than as missing.
    ''' </summary>
    Public Property MessageReceived() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_MessageReceived
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Get

        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_MessageReceived") Then
                    Throw New ExpressionFoundException("MessageReceived")
                Else
                    m_MessageReceived = Value
                    Me.DirtyFields.Item("MessageReceived") = "MessageReceived"
                    Me.AssignmentParams.Item("@param_MessageReceived") = Value
                End If
            Else
                Throw New NoCurrentChatInformationException()
            End If
        End Set
    End Property

#End Region

#Region " ChatInformation Class Constructor used when fetching a single entity from the database. "
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ChatInformation"
    End Sub
#End Region

#Region " ChatInformation Class Constructor used when fetching a collection from the database. "
    ''' <summary>
    ''' Condition, Transaction and IsLockRequired are handed unchanged to the base constructor; this
    ''' class adds only the table name once MyBase.New has returned.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ChatInformation"
    End Sub
#End Region

#Region " ChatInformation SetFieldValuesToFieldMembers Method "

    ''' <summary>
    ''' Copies the reader's current row into the fields by column name, without touching DirtyFields
    ''' or AssignmentParams and without the IsAffected check, so loading a row marks nothing as
    ''' changed. A NULL column is skipped and the field keeps its previous value, so on a reused
    ''' instance a NULL FromUser keeps the sender from the row read before.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' GetOrdinal throws if the reader has no column of that name, so the query feeding
            ' this reader has to return all five columns.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ChatDate")) Then
                m_ChatDate = CDate(Reader.GetValue(Reader.GetOrdinal("ChatDate")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromUser")) Then
                m_FromUser = CStr(Reader.GetValue(Reader.GetOrdinal("FromUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Message")) Then
                m_Message = CStr(Reader.GetValue(Reader.GetOrdinal("Message")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ToUser")) Then
                m_ToUser = CStr(Reader.GetValue(Reader.GetOrdinal("ToUser")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("MessageReceived")) Then
                ' CBool turns a numeric or bit value into a Boolean: zero gives False and any
                ' nonzero value gives True.
                m_MessageReceived = CBool(Reader.GetValue(Reader.GetOrdinal("MessageReceived")))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
#End Region
