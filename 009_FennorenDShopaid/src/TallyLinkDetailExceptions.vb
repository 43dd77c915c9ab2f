' Exceptions for TallyLinkDetail records. TallyLinkDetailException forwards any message to
' DShopaidException. Three subclasses fix their messages: no current record, not found, and
' overflow. The not-found and overflow subclasses also capture the condition supplied by the
' thrower and expose it read-only, returning a standard text when the condition is null or empty.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentTallyLinkDetailException
     Inherits TallyLinkDetailException
    Public Sub New()
        MyBase.New("No Current TallyLinkDetail")
    End Sub
    
End Class

''' <summary>
''' The message passes through unchanged, so each subclass decides the text in Message.
''' </summary>
<Serializable()> Public Class TallyLinkDetailException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class TallyLinkDetailNotFoundException
     Inherits TallyLinkDetailException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing equals "" in this Visual Basic comparison, so both produce the fallback
            ' sentence.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal TallyLinkDetailCondition As String)
        MyBase.New("TallyLinkDetail Not Found")
        m_Condition = TallyLinkDetailCondition
    End Sub
    
End Class

<Serializable()> Public Class TallyLinkDetailOverflowException
     Inherits TallyLinkDetailException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The overflow message is constant; the varying detail is stored only in m_Condition.
    ''' </summary>
    Public Sub New(ByVal TallyLinkDetailCondition As String)
        MyBase.New("TallyLinkDetail Overflow")
        m_Condition = TallyLinkDetailCondition
    End Sub
    
End Class
