''' <summary>
''' Provides typed errors for MPoHeader operations, each derived from a shared base that itself
''' extends DShopaidException. The not-found and overflow types hold a condition string beside a
''' constant message. The no-current type holds just its message.
''' </summary>
<Serializable()> _
Public Class MPoHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MPoHeaderNotFoundException
    Inherits MPoHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPoHeaderCondition As String)
        MyBase.New("MPoHeader Not Found")
        m_Condition = MPoHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class MPoHeaderOverflowException
    Inherits MPoHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' An empty or Nothing condition returns the fallback sentence. Any other text, such as
            ' "PoNo=5", is returned as stored.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPoHeaderCondition As String)
        MyBase.New("MPoHeader Overflow")
        m_Condition = MPoHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMPoHeaderException
    Inherits MPoHeaderException
    Public Sub New()
        MyBase.New("No Current MPoHeader")
    End Sub
End Class
