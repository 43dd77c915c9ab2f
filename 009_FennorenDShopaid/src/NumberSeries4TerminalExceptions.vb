''' <summary>
''' Declares the NumberSeries4Terminal errors, rooted in a base class that forwards any message to
''' DShopaidException. Three subclasses cover a failed lookup, an overflow and no current record.
''' The lookup and overflow types keep the caller's condition apart from their constant Message and
''' return it through FailedCondition or OverflowCondition.
''' </summary>
<Serializable()> Public Class NumberSeries4TerminalException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

<Serializable()> Public Class NumberSeries4TerminalNotFoundException
    Inherits NumberSeries4TerminalException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property
    Public Sub New(ByVal NumberSeries4TerminalCondition As String)
        MyBase.New("NumberSeries4Terminal Not Found")
        m_Condition = NumberSeries4TerminalCondition
    End Sub
End Class


<Serializable()> Public Class NumberSeries4TerminalOverflowException
    Inherits NumberSeries4TerminalException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' For example, a condition of "Terminal 4" is returned as is, while "" or Nothing
            ' returns the fallback sentence, because VB compares Nothing equal to "".
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal NumberSeries4TerminalCondition As String)

        MyBase.New("NumberSeries4Terminal Overflow")

        m_Condition = NumberSeries4TerminalCondition

    End Sub
End Class

<Serializable()> Public Class NoCurrentNumberSeries4TerminalException
    Inherits NumberSeries4TerminalException

    Public Sub New()

        MyBase.New("No Current NumberSeries4Terminal")

    End Sub

End Class
