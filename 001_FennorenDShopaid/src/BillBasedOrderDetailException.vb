' Defines the BillBasedOrderDetail exception set: a base type and three specialised errors. Code
' that fails to find a record, overflows, or has no current BillBasedOrderDetail can throw the
' matching subtype, and callers can catch the base to handle any of them. The condition-carrying
' types return a default sentence when they were given no text.
#Region "BillBasedOrderDetail Exceptions"
''' <summary>
''' Only passes the message on; it adds no state of its own.
''' </summary>
<Serializable()> _
Public Class BillBasedOrderDetailException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BillBasedOrderDetailNotFoundException
    Inherits BillBasedOrderDetailException
    Private m_Condition As String

    Public Sub New(ByVal BillBasedOrderDetailCondition As String)
        MyBase.New("BillBasedOrderDetail Not Found")
        ' The condition text describes the failed lookup and stays separate from the constant
        ' message "BillBasedOrderDetail Not Found".
        m_Condition = BillBasedOrderDetailCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For a condition of "", or Nothing (which VB compares as ""), this returns "Condition
            ' not specified in the exception".
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BillBasedOrderDetailOverflowException
    Inherits BillBasedOrderDetailException
    Private m_Condition As String

    Public Sub New(ByVal BillBasedOrderDetailCondition As String)
        MyBase.New("BillBasedOrderDetail Overflow")
        m_Condition = BillBasedOrderDetailCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' A non-empty overflow condition such as "Line > 50" is returned as passed in.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBillBasedOrderDetailException
    Inherits BillBasedOrderDetailException

    Public Sub New()
        MyBase.New("No Current BillBasedOrderDetail")
    End Sub

End Class
#End Region
