''' <summary>
''' Defines errors for MTransitCreditDebitInfo data, each derived from a common base that forwards
''' its message to DShopaidException. The subclasses represent a record not found, an overflow and
''' no current record, with messages fixed in their constructors. The first two also hold the
''' condition text that the thrower passed in.
''' </summary>
<Serializable()> _
Public Class MTransitCreditDebitInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MTransitCreditDebitInfoNotFoundException
    Inherits MTransitCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MTransitCreditDebitInfoCondition As String)
        MyBase.New("MTransitCreditDebitInfo Not Found")
        m_Condition = MTransitCreditDebitInfoCondition
    End Sub
End Class

<Serializable()> _
Public Class MTransitCreditDebitInfoOverflowException
    Inherits MTransitCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    ''' <summary>
    ''' The condition is not merged into Message, which stays "MTransitCreditDebitInfo Overflow", so
    ''' read OverflowCondition to get it.
    ''' </summary>
    Public Sub New(ByVal MTransitCreditDebitInfoCondition As String)
        MyBase.New("MTransitCreditDebitInfo Overflow")
        m_Condition = MTransitCreditDebitInfoCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMTransitCreditDebitInfoException
    Inherits MTransitCreditDebitInfoException
    Public Sub New()
        MyBase.New("No Current MTransitCreditDebitInfo")
    End Sub
End Class
