' BundledProducts exceptions, derived from the DShopaidException in Fennoren.DShopaid through
' BundledProductsException. Each subtype fixes its message in the base constructor call. The
' not-found and overflow types also store a condition string, and their read-only properties swap
' in a default sentence when that string is empty or Nothing.
#Region "BundledProducts Exceptions"
''' <summary>
''' Parent class for every BundledProducts error. It forwards the message and nothing else.
''' </summary>
<Serializable()> _
Public Class BundledProductsException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BundledProductsNotFoundException
    Inherits BundledProductsException
    Private m_Condition As String

    Public Sub New(ByVal BundledProductsCondition As String)
        MyBase.New("BundledProducts Not Found")
        ' The caller's condition is kept here rather than added to the Message, so the Message
        ' text never varies.
        m_Condition = BundledProductsCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Both Nothing and "" count as empty in VB string comparison and give the default
            ' sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BundledProductsOverflowException
    Inherits BundledProductsException
    Private m_Condition As String

    Public Sub New(ByVal BundledProductsCondition As String)
        MyBase.New("BundledProducts Overflow")
        m_Condition = BundledProductsCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the stored overflow condition, or the default sentence when it is empty.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBundledProductsException
    Inherits BundledProductsException

    Public Sub New()
        MyBase.New("No Current BundledProducts")
    End Sub

End Class
#End Region
