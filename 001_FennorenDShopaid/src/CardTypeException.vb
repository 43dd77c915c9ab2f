' CardType error types: a base forwarding to DShopaidException, and three subtypes with fixed
' messages. Two of the subtypes store the condition behind the failure. Their properties give that
' condition back, or a default sentence when it is empty.
#Region "CardType Exceptions"
''' <summary>
''' Parent of the CardType errors, so they can be caught together.
''' </summary>
<Serializable()> _
Public Class CardTypeException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class CardTypeNotFoundException
    Inherits CardTypeException
    Private m_Condition As String

    Public Sub New(ByVal CardTypeCondition As String)
        MyBase.New("CardType Not Found")
        ' Kept verbatim. The property below handles the case where it is blank.
        m_Condition = CardTypeCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "Card = 'Visa'" is returned unchanged, while "" or Nothing gives the
            ' default sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class CardTypeOverflowException
    Inherits CardTypeException
    Private m_Condition As String

    Public Sub New(ByVal CardTypeCondition As String)
        MyBase.New("CardType Overflow")
        m_Condition = CardTypeCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Uses the same blank check as FailedCondition for the overflow condition.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentCardTypeException
    Inherits CardTypeException

    Public Sub New()
        MyBase.New("No Current CardType")
    End Sub

End Class
#End Region
