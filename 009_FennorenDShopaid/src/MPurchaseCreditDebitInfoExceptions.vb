''' <summary>
''' Collects the exceptions for MPurchaseCreditDebitInfo under a single base class that passes its
''' message to DShopaidException. Three subclasses cover a failed lookup, an overflow and the lack
''' of a current record. The first two keep the condition text from their constructor and return it
''' through FailedCondition or OverflowCondition.
''' </summary>
<Serializable()> _
Public Class MPurchaseCreditDebitInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MPurchaseCreditDebitInfoNotFoundException
    Inherits MPurchaseCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPurchaseCreditDebitInfoCondition As String)
        MyBase.New("MPurchaseCreditDebitInfo Not Found")
        m_Condition = MPurchaseCreditDebitInfoCondition
    End Sub
End Class

<Serializable()> _
Public Class MPurchaseCreditDebitInfoOverflowException
    Inherits MPurchaseCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' An empty condition and a Nothing condition both produce the default sentence,
            ' because VB compares Nothing as an empty string.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPurchaseCreditDebitInfoCondition As String)
        MyBase.New("MPurchaseCreditDebitInfo Overflow")
        m_Condition = MPurchaseCreditDebitInfoCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMPurchaseCreditDebitInfoException
    Inherits MPurchaseCreditDebitInfoException
    ''' <summary>
    ''' Parameterless, so this error has no condition to report.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current MPurchaseCreditDebitInfo")
    End Sub
End Class
