''' <summary>
''' Provides the NamePrefix exception family: a base type under DShopaidException plus not-found,
''' overflow and no-current subclasses. Each subclass hardcodes its Message. The not-found and
''' overflow subclasses also hold the condition passed by the thrower and expose it read-only, so
''' handlers can report it.
''' </summary>
<Serializable()> Public Class NamePrefixException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class NamePrefixNotFoundException
    Inherits NamePrefixException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing or empty condition falls back to the default sentence, so this property
            ' never returns Nothing.
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property
    Public Sub New(ByVal NamePrefixCondition As String)
        MyBase.New("NamePrefix Not Found")
        m_Condition = NamePrefixCondition
    End Sub
End Class


<Serializable()> Public Class NamePrefixOverflowException
    Inherits NamePrefixException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal NamePrefixCondition As String)

        MyBase.New("NamePrefix Overflow")

        m_Condition = NamePrefixCondition

    End Sub
End Class

<Serializable()> Public Class NoCurrentNamePrefixException
    Inherits NamePrefixException

    Public Sub New()

        MyBase.New("No Current NamePrefix")

    End Sub

End Class
