''' <summary>
''' Sets out the MTransitDetail exception types beneath one base class derived from
''' DShopaidException, so callers can catch the whole group or a single case. The not-found and
''' overflow errors keep a condition string beside their constant message. The no-current error
''' carries only its message.
''' </summary>
<Serializable()> _
Public Class MTransitDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MTransitDetailNotFoundException
    Inherits MTransitDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition, or the fallback sentence when the condition is empty
            ' or Nothing, so callers need no null check.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MTransitDetailCondition As String)
        MyBase.New("MTransitDetail Not Found")
        m_Condition = MTransitDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class MTransitDetailOverflowException
    Inherits MTransitDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MTransitDetailCondition As String)
        MyBase.New("MTransitDetail Overflow")
        m_Condition = MTransitDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMTransitDetailException
    Inherits MTransitDetailException
    Public Sub New()
        MyBase.New("No Current MTransitDetail")
    End Sub
End Class
