' Groups the exceptions for BillPayment. The base type forwards any message. Its not-found and
' overflow subtypes add a stored condition string with a fallback when that string is empty, and
' the no-current subtype has only its fixed message. Catching BillPaymentException covers all
' three subtypes.
#Region "BillPayment Exceptions"
''' <summary>
''' Every BillPayment error derives from this type, which in turn derives from DShopaidException.
''' </summary>
<Serializable()> _
Public Class BillPaymentException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BillPaymentNotFoundException
    Inherits BillPaymentException
    Private m_Condition As String

    Public Sub New(ByVal BillPaymentCondition As String)
        MyBase.New("BillPayment Not Found")
        ' The Message is fixed by the base call; only this field holds caller-specific detail.
        m_Condition = BillPaymentCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: a condition of "PaymentId = 40" returns that string, while "" returns
            ' "Condition not specified in the exception".
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BillPaymentOverflowException
    Inherits BillPaymentException
    Private m_Condition As String

    Public Sub New(ByVal BillPaymentCondition As String)
        MyBase.New("BillPayment Overflow")
        m_Condition = BillPaymentCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Treats an empty or Nothing condition the same way as FailedCondition does.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBillPaymentException
    Inherits BillPaymentException

    Public Sub New()
        MyBase.New("No Current BillPayment")
    End Sub

End Class
#End Region
