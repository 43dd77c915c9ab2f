''' <summary>
''' Supplies typed errors for MonthEndBatch processing, all under a base class derived from
''' DShopaidException. The not-found and overflow types fix their message and keep the caller's
''' condition. The no-current type carries only its message, so handlers tell the three cases apart
''' by type.
''' </summary>
<Serializable()> _
Public Class MonthEndBatchException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MonthEndBatchNotFoundException
    Inherits MonthEndBatchException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Empty and Nothing conditions both return the fallback sentence, because VB treats
            ' Nothing as "" in this comparison.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MonthEndBatchCondition As String)
        MyBase.New("MonthEndBatch Not Found")
        m_Condition = MonthEndBatchCondition
    End Sub
End Class

<Serializable()> _
Public Class MonthEndBatchOverflowException
    Inherits MonthEndBatchException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MonthEndBatchCondition As String)
        MyBase.New("MonthEndBatch Overflow")
        m_Condition = MonthEndBatchCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMonthEndBatchException
    Inherits MonthEndBatchException
    Public Sub New()
        MyBase.New("No Current MonthEndBatch")
    End Sub
End Class
