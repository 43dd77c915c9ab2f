''' <summary>
''' Sets up the exception types for MPoSplitDetail: a base class that accepts a free message, and
''' three concrete errors whose messages are fixed in their constructors. Two of them also keep the
''' caller's condition, so a handler can report which lookup or limit failed without parsing
''' Message.
''' </summary>
<Serializable()> _
Public Class MPoSplitDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MPoSplitDetailNotFoundException
    Inherits MPoSplitDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    ''' <summary>
    ''' The argument is kept only in m_Condition. Message is always "MPoSplitDetail Not Found",
    ''' whatever is passed.
    ''' </summary>
    Public Sub New(ByVal MPoSplitDetailCondition As String)
        MyBase.New("MPoSplitDetail Not Found")
        m_Condition = MPoSplitDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class MPoSplitDetailOverflowException
    Inherits MPoSplitDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPoSplitDetailCondition As String)
        MyBase.New("MPoSplitDetail Overflow")
        m_Condition = MPoSplitDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMPoSplitDetailException
    Inherits MPoSplitDetailException
    Public Sub New()
        MyBase.New("No Current MPoSplitDetail")
    End Sub
End Class
