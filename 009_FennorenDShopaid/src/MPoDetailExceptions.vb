''' <summary>
''' Declares the MPoDetail error family: a base exception that forwards any message to
''' DShopaidException, plus not-found, overflow and no-current subclasses with preset messages.
''' Callers describe the failing condition through the constructor, and it is read back from
''' FailedCondition or OverflowCondition rather than from Message.
''' </summary>
<Serializable()> _
Public Class MPoDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MPoDetailNotFoundException
    Inherits MPoDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPoDetailCondition As String)
        MyBase.New("MPoDetail Not Found")
        m_Condition = MPoDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class MPoDetailOverflowException
    Inherits MPoDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPoDetailCondition As String)
        MyBase.New("MPoDetail Overflow")
        m_Condition = MPoDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMPoDetailException
    Inherits MPoDetailException
    Public Sub New()
        ' Takes no arguments, so this error never carries a condition, only its fixed text.
        MyBase.New("No Current MPoDetail")
    End Sub
End Class
