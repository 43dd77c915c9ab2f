''' <summary>
''' Provides the MSalesCreditDebitInfo exceptions, rooted in a base class that extends
''' DShopaidException and accepts any message. The not-found and overflow subclasses set a fixed
''' message and store the condition argument, which FailedCondition or OverflowCondition returns.
''' The no-current subclass takes no argument.
''' </summary>
<Serializable()> _
Public Class MSalesCreditDebitInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MSalesCreditDebitInfoNotFoundException
    Inherits MSalesCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of Nothing compares equal to "" under VB rules, so both cases return the
            ' placeholder text rather than Nothing or an empty string.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MSalesCreditDebitInfoCondition As String)
        MyBase.New("MSalesCreditDebitInfo Not Found")
        m_Condition = MSalesCreditDebitInfoCondition
    End Sub
End Class

<Serializable()> _
Public Class MSalesCreditDebitInfoOverflowException
    Inherits MSalesCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MSalesCreditDebitInfoCondition As String)
        MyBase.New("MSalesCreditDebitInfo Overflow")
        m_Condition = MSalesCreditDebitInfoCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMSalesCreditDebitInfoException
    Inherits MSalesCreditDebitInfoException
    Public Sub New()
        MyBase.New("No Current MSalesCreditDebitInfo")
    End Sub
End Class
