''' <summary>
''' Holds the MPoSplitHeader exception classes, which share one base derived from DShopaidException,
''' so they can be caught together or one at a time. The not-found and overflow errors pair a
''' constant message with a stored condition string. The no-current error carries no extra data.
''' </summary>
<Serializable()> _
Public Class MPoSplitHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MPoSplitHeaderNotFoundException
    Inherits MPoSplitHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPoSplitHeaderCondition As String)
        MyBase.New("MPoSplitHeader Not Found")
        m_Condition = MPoSplitHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class MPoSplitHeaderOverflowException
    Inherits MPoSplitHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' VB string comparison treats Nothing like "", so this getter never returns Nothing:
            ' the placeholder replaces both Nothing and "", and any other value comes back
            ' unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPoSplitHeaderCondition As String)
        MyBase.New("MPoSplitHeader Overflow")
        m_Condition = MPoSplitHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMPoSplitHeaderException
    Inherits MPoSplitHeaderException
    Public Sub New()
        MyBase.New("No Current MPoSplitHeader")
    End Sub
End Class
