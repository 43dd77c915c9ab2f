' Defines the exceptions for BillbasedOrderProduct: one base and three subtypes. The not-found and
' overflow errors keep a condition string next to a constant message. The no-current error has
' only its message. Handlers can catch the base type to deal with any BillbasedOrderProduct
' failure in one place.
#Region "BillbasedOrderProduct Exceptions"
''' <summary>
''' Takes the message as given and passes it to DShopaidException without any changes.
''' </summary>
<Serializable()> _
Public Class BillbasedOrderProductException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BillbasedOrderProductNotFoundException
    Inherits BillbasedOrderProductException
    Private m_Condition As String

    Public Sub New(ByVal BillbasedOrderProductCondition As String)
        MyBase.New("BillbasedOrderProduct Not Found")
        ' Keeps the caller's condition so that handlers can report which criterion failed. The
        ' message itself never changes.
        m_Condition = BillbasedOrderProductCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of "" or Nothing gives "Condition not specified in the exception", while
            ' "ProductId = 9" is returned unchanged.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BillbasedOrderProductOverflowException
    Inherits BillbasedOrderProductException
    Private m_Condition As String

    Public Sub New(ByVal BillbasedOrderProductCondition As String)
        MyBase.New("BillbasedOrderProduct Overflow")
        m_Condition = BillbasedOrderProductCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Applies the same blank check as FailedCondition, here to the overflow condition.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBillbasedOrderProductException
    Inherits BillbasedOrderProductException

    Public Sub New()
        MyBase.New("No Current BillbasedOrderProduct")
    End Sub

End Class
#End Region
