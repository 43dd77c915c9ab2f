' Exceptions for Bundles, under the DShopaidException in Fennoren.DShopaid. BundlesException is
' the shared base. Its not-found and overflow subtypes keep a condition string with a fallback for
' blanks. The no-current subtype takes no arguments at all.
#Region "Bundles Exceptions"
''' <summary>
''' Shared parent, so handlers can catch any Bundles failure at once.
''' </summary>
<Serializable()> _
Public Class BundlesException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BundlesNotFoundException
    Inherits BundlesException
    Private m_Condition As String

    Public Sub New(ByVal BundlesCondition As String)
        MyBase.New("Bundles Not Found")
        ' Stored without checks. Blank values are dealt with when the property is read.
        m_Condition = BundlesCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' "BundleId = 4" is returned unchanged, while "" or Nothing gives the default
            ' sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BundlesOverflowException
    Inherits BundlesException
    Private m_Condition As String

    Public Sub New(ByVal BundlesCondition As String)
        MyBase.New("Bundles Overflow")
        m_Condition = BundlesCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The same blank-to-default rule, here for the overflow condition.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBundlesException
    Inherits BundlesException

    Public Sub New()
        MyBase.New("No Current Bundles")
    End Sub

End Class
#End Region
