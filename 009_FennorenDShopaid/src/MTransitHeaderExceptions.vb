''' <summary>
''' Holds the MTransitHeader error classes, all under a base type that passes its message to
''' DShopaidException. The three subclasses fix their messages. The not-found and overflow
''' subclasses also keep the condition from their constructor and expose it as read-only text.
''' </summary>
<Serializable()> _
Public Class MTransitHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MTransitHeaderNotFoundException
    Inherits MTransitHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MTransitHeaderCondition As String)
        MyBase.New("MTransitHeader Not Found")
        m_Condition = MTransitHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class MTransitHeaderOverflowException
    Inherits MTransitHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' For example, when constructed with "Id=3" it returns "Id=3", and when constructed
            ' with "" or Nothing it returns the fallback sentence.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MTransitHeaderCondition As String)
        MyBase.New("MTransitHeader Overflow")
        m_Condition = MTransitHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMTransitHeaderException
    Inherits MTransitHeaderException
    Public Sub New()
        MyBase.New("No Current MTransitHeader")
    End Sub
End Class
