' Exceptions for CancelledOrModifiedTransactionDetail, rooted at the DShopaidException in
' Fennoren.DShopaid. One base class sits over three subtypes, each of which passes a constant
' message to its parent. The not-found and overflow subtypes also capture the condition that
' failed and report it through a read-only property. That property returns a standard sentence
' when the captured condition is empty or Nothing.
#Region "CancelledOrModifiedTransactionDetail Exceptions"
''' <summary>
''' The common parent. A single Catch of this type covers the not-found, overflow and no-current
''' cases.
''' </summary>
<Serializable()> _
Public Class CancelledOrModifiedTransactionDetailException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class CancelledOrModifiedTransactionDetailNotFoundException
    Inherits CancelledOrModifiedTransactionDetailException
    Private m_Condition As String

    Public Sub New(ByVal CancelledOrModifiedTransactionDetailCondition As String)
        MyBase.New("CancelledOrModifiedTransactionDetail Not Found")
        ' Stored as passed. The fixed message stays "CancelledOrModifiedTransactionDetail Not
        ' Found".
        m_Condition = CancelledOrModifiedTransactionDetailCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB's "<>" treats Nothing as "", so either one yields the standard sentence, while a
            ' set condition such as "TxnId = 8" is returned verbatim.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class CancelledOrModifiedTransactionDetailOverflowException
    Inherits CancelledOrModifiedTransactionDetailException
    Private m_Condition As String

    Public Sub New(ByVal CancelledOrModifiedTransactionDetailCondition As String)
        MyBase.New("CancelledOrModifiedTransactionDetail Overflow")
        m_Condition = CancelledOrModifiedTransactionDetailCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the overflow condition, or the standard sentence when it is blank.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentCancelledOrModifiedTransactionDetailException
    Inherits CancelledOrModifiedTransactionDetailException

    Public Sub New()
        ' Takes no condition, so this fixed message is all the error reports.
        MyBase.New("No Current CancelledOrModifiedTransactionDetail")
    End Sub

End Class
#End Region
