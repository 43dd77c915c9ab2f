' Exception family for BrandMaster. The base type forwards a message to DShopaidException. The
' subtypes cover not-found, overflow and no-current cases with fixed messages, and the first two
' also store a condition string. Their properties replace an empty condition with a standard
' sentence.
#Region "BrandMaster Exceptions"
''' <summary>
''' Parent of the BrandMaster errors. It adds nothing beyond passing the message on.
''' </summary>
<Serializable()> _
Public Class BrandMasterException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BrandMasterNotFoundException
    Inherits BrandMasterException
    Private m_Condition As String

    Public Sub New(ByVal BrandMasterCondition As String)
        MyBase.New("BrandMaster Not Found")
        ' The message stays "BrandMaster Not Found" whatever condition text is supplied.
        m_Condition = BrandMasterCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "Brand = 'X'" comes back as written, while "" or Nothing gives the
            ' standard sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BrandMasterOverflowException
    Inherits BrandMasterException
    Private m_Condition As String

    Public Sub New(ByVal BrandMasterCondition As String)
        MyBase.New("BrandMaster Overflow")
        m_Condition = BrandMasterCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Uses the same fallback as FailedCondition when the overflow condition is blank.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBrandMasterException
    Inherits BrandMasterException

    Public Sub New()
        MyBase.New("No Current BrandMaster")
    End Sub

End Class
#End Region
