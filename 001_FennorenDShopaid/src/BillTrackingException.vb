' Exceptions for BillTracking, based on the DShopaidException found under Fennoren.DShopaid. The
' not-found and overflow subtypes store the condition that was being checked and hand it back
' through a property. That property substitutes a standard sentence when the condition is blank.
' The no-current subtype carries only a fixed message.
#Region "BillTracking Exceptions"
''' <summary>
''' Catching this one type handles any of the three BillTracking subtypes below.
''' </summary>
<Serializable()> _
Public Class BillTrackingException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BillTrackingNotFoundException
    Inherits BillTrackingException
    Private m_Condition As String

    Public Sub New(ByVal BillTrackingCondition As String)
        MyBase.New("BillTracking Not Found")
        ' Stored as passed, so a Nothing argument stays Nothing inside the exception; the property
        ' below handles that case.
        m_Condition = BillTrackingCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB string comparison puts Nothing and "" on the same side of "<>", so both fall
            ' through to the Else branch.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BillTrackingOverflowException
    Inherits BillTrackingException
    Private m_Condition As String

    Public Sub New(ByVal BillTrackingCondition As String)
        MyBase.New("BillTracking Overflow")
        m_Condition = BillTrackingCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the recorded overflow condition, or the standard sentence if it was left
            ' blank.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBillTrackingException
    Inherits BillTrackingException

    Public Sub New()
        MyBase.New("No Current BillTracking")
    End Sub

End Class
#End Region
