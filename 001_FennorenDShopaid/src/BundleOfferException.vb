' BundleOffer exceptions: a base type under the DShopaidException in Fennoren.DShopaid, and three
' subtypes. The not-found and overflow types carry the condition behind the failure, reported
' through a property with a default sentence for blank input. The no-current type has only its
' fixed message.
#Region "BundleOffer Exceptions"
''' <summary>
''' Lets callers catch every BundleOffer failure with one handler.
''' </summary>
<Serializable()> _
Public Class BundleOfferException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BundleOfferNotFoundException
    Inherits BundleOfferException
    Private m_Condition As String

    Public Sub New(ByVal BundleOfferCondition As String)
        MyBase.New("BundleOffer Not Found")
        ' Stored verbatim. The property below decides what to return when the value is blank.
        m_Condition = BundleOfferCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition unless it is "" or Nothing, in which case it returns
            ' the default sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BundleOfferOverflowException
    Inherits BundleOfferException
    Private m_Condition As String

    Public Sub New(ByVal BundleOfferCondition As String)
        MyBase.New("BundleOffer Overflow")
        m_Condition = BundleOfferCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' "Qty > 100" would come back unchanged, and a blank overflow condition gives the
            ' default sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBundleOfferException
    Inherits BundleOfferException

    Public Sub New()
        MyBase.New("No Current BundleOffer")
    End Sub

End Class
#End Region
