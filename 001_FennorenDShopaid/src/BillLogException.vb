' Errors for BillLog operations: a base type and three fixed-message subtypes. Two of the subtypes
' store the condition behind the error and expose it through a read-only property. That property
' falls back to a default sentence when the stored text is empty.
#Region "BillLog Exceptions"
''' <summary>
''' Parent of the three BillLog errors, derived from DShopaidException.
''' </summary>
<Serializable()> _
Public Class BillLogException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BillLogNotFoundException
    Inherits BillLogException
    Private m_Condition As String

    Public Sub New(ByVal BillLogCondition As String)
        MyBase.New("BillLog Not Found")
        ' The value is kept as given, with no trimming or validation.
        m_Condition = BillLogCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Because VB's "<>" treats Nothing as "", both unset and empty conditions return the
            ' default wording.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BillLogOverflowException
    Inherits BillLogException
    Private m_Condition As String

    Public Sub New(ByVal BillLogCondition As String)
        MyBase.New("BillLog Overflow")
        m_Condition = BillLogCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the stored overflow condition, or the default wording when it is blank.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBillLogException
    Inherits BillLogException

    Public Sub New()
        MyBase.New("No Current BillLog")
    End Sub

End Class
#End Region
