' Exception family for pending payments. SPendingPaymentException derives from DShopaidException
' and passes its message straight up. The no-current, not-found and overflow variants derive from
' it, each with a fixed message. The not-found and overflow types also keep the condition string
' the caller supplied, so a handler that catches the base type can downcast to read it.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSPendingPaymentException
     Inherits SPendingPaymentException
    ''' <summary>
    ''' Takes no arguments, so this exception carries only its fixed message and no condition.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current SPendingPayment")
    End Sub
    
End Class

<Serializable()> Public Class SPendingPaymentException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SPendingPaymentNotFoundException
     Inherits SPendingPaymentException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing compares equal to "" in Visual Basic, so a null condition and an empty one
            ' both fall through to the fallback text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal SPendingPaymentCondition As String)
        MyBase.New("SPendingPayment Not Found")
        m_Condition = SPendingPaymentCondition
    End Sub
    
End Class

<Serializable()> Public Class SPendingPaymentOverflowException
     Inherits SPendingPaymentException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The message is fixed, and the caller's condition is reachable only through
    ''' OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal SPendingPaymentCondition As String)
        MyBase.New("SPendingPayment Overflow")
        m_Condition = SPendingPaymentCondition
    End Sub
    
End Class
