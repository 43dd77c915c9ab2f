' Exceptions for BundleProductHeader, under the DShopaidException in Fennoren.DShopaid. The base
' type passes any message through. Three subtypes supply fixed messages, and two of them also
' store a condition string that is exposed read-only, with a default sentence when it is empty. A
' Catch of the base type handles all of them.
#Region "BundleProductHeader Exceptions"
''' <summary>
''' Common parent of the BundleProductHeader errors below.
''' </summary>
<Serializable()> _
Public Class BundleProductHeaderException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BundleProductHeaderNotFoundException
    Inherits BundleProductHeaderException
    Private m_Condition As String

    Public Sub New(ByVal BundleProductHeaderCondition As String)
        MyBase.New("BundleProductHeader Not Found")
        ' Assigned only here, so the condition reported later is always the one given at
        ' construction.
        m_Condition = BundleProductHeaderCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "HeaderId = 2" returns "HeaderId = 2", and "" returns "Condition not
            ' specified in the exception".
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BundleProductHeaderOverflowException
    Inherits BundleProductHeaderException
    Private m_Condition As String

    Public Sub New(ByVal BundleProductHeaderCondition As String)
        MyBase.New("BundleProductHeader Overflow")
        m_Condition = BundleProductHeaderCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the overflow condition, or the default sentence if it is blank.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBundleProductHeaderException
    Inherits BundleProductHeaderException

    Public Sub New()
        MyBase.New("No Current BundleProductHeader")
    End Sub

End Class
#End Region
