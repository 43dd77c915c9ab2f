#Region "BillwisePromotion Exceptions"
''' <summary>
''' The shared parent, so one handler can catch every BillwisePromotion error.
''' </summary>
<Serializable()> _
Public Class BillwisePromotionException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BillwisePromotionNotFoundException
    Inherits BillwisePromotionException
    Private m_Condition As String

    Public Sub New(ByVal BillwisePromotionCondition As String)
        MyBase.New("BillwisePromotion Not Found")
        ' The only per-instance data. It is assigned once and exposed read-only.
        m_Condition = BillwisePromotionCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both compare equal to "" in VB, so either one makes this return the
            ' default line.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BillwisePromotionOverflowException
    Inherits BillwisePromotionException
    Private m_Condition As String

    Public Sub New(ByVal BillwisePromotionCondition As String)
        MyBase.New("BillwisePromotion Overflow")
        m_Condition = BillwisePromotionCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the overflow condition when it is set, and the default line otherwise.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBillwisePromotionException
    Inherits BillwisePromotionException

    Public Sub New()
        MyBase.New("No Current BillwisePromotion")
    End Sub

End Class
#End Region
