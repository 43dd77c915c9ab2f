''' <summary>
''' Groups the MonthEndExpiryBatch exceptions beneath one base class that extends DShopaidException
''' and accepts a free message. Three subclasses, for a missing record, an overflow and no current
''' record, set fixed messages. The first two also keep a condition string, readable through
''' FailedCondition or OverflowCondition.
''' </summary>
<Serializable()> _
Public Class MonthEndExpiryBatchException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MonthEndExpiryBatchNotFoundException
    Inherits MonthEndExpiryBatchException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MonthEndExpiryBatchCondition As String)
        MyBase.New("MonthEndExpiryBatch Not Found")
        m_Condition = MonthEndExpiryBatchCondition
    End Sub
End Class

<Serializable()> _
Public Class MonthEndExpiryBatchOverflowException
    Inherits MonthEndExpiryBatchException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MonthEndExpiryBatchCondition As String)
        ' Message is always "MonthEndExpiryBatch Overflow". The argument goes only to m_Condition,
        ' which OverflowCondition reports.
        MyBase.New("MonthEndExpiryBatch Overflow")
        m_Condition = MonthEndExpiryBatchCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMonthEndExpiryBatchException
    Inherits MonthEndExpiryBatchException
    Public Sub New()
        MyBase.New("No Current MonthEndExpiryBatch")
    End Sub
End Class
