''' <summary>
''' Declares typed errors for MPurchaseTrans, all descending from one base class under
''' DShopaidException. Each subclass fixes its Message in its constructor. The not-found and
''' overflow variants also keep the condition supplied by the thrower, so handlers can log it
''' separately.
''' </summary>
<Serializable()> _
Public Class MPurchaseTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MPurchaseTransNotFoundException
    Inherits MPurchaseTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition when it is non-empty. Otherwise, including when it is
            ' Nothing, returns the fixed fallback sentence.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPurchaseTransCondition As String)
        MyBase.New("MPurchaseTrans Not Found")
        m_Condition = MPurchaseTransCondition
    End Sub
End Class

<Serializable()> _
Public Class MPurchaseTransOverflowException
    Inherits MPurchaseTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPurchaseTransCondition As String)
        MyBase.New("MPurchaseTrans Overflow")
        m_Condition = MPurchaseTransCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMPurchaseTransException
    Inherits MPurchaseTransException
    Public Sub New()
        MyBase.New("No Current MPurchaseTrans")
    End Sub
End Class
