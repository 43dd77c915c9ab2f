' Errors for BundleProductDetail, all derived from BundleProductDetailException, which sits under
' the DShopaidException in Fennoren.DShopaid. Each subtype passes a constant message to the base.
' The not-found and overflow types also hold the condition that triggered them. Their condition
' properties never return a blank: an empty or Nothing value becomes a default sentence.
#Region "BundleProductDetail Exceptions"
''' <summary>
''' The parent type. Catching it covers the not-found, overflow and no-current cases.
''' </summary>
<Serializable()> _
Public Class BundleProductDetailException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BundleProductDetailNotFoundException
    Inherits BundleProductDetailException
    Private m_Condition As String

    Public Sub New(ByVal BundleProductDetailCondition As String)
        MyBase.New("BundleProductDetail Not Found")
        ' Keeps the detail separate from the fixed text "BundleProductDetail Not Found".
        m_Condition = BundleProductDetailCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB's "<>" treats Nothing as "", so only a condition with at least one character is
            ' returned as is.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BundleProductDetailOverflowException
    Inherits BundleProductDetailException
    Private m_Condition As String

    Public Sub New(ByVal BundleProductDetailCondition As String)
        MyBase.New("BundleProductDetail Overflow")
        m_Condition = BundleProductDetailCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The overflow condition follows the same rule: blank input gives the default
            ' sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBundleProductDetailException
    Inherits BundleProductDetailException

    Public Sub New()
        MyBase.New("No Current BundleProductDetail")
    End Sub

End Class
#End Region
