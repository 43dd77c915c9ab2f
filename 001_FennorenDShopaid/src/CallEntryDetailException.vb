' Exceptions for CallEntryDetail, derived from the DShopaidException in Fennoren.DShopaid. The
' base type takes any message. The not-found, overflow and no-current subtypes each pass a fixed
' message, and the first two also keep a condition string. That string is returned through a
' property, which substitutes a default sentence when the string is blank.
#Region "CallEntryDetail Exceptions"
''' <summary>
''' Parent of the CallEntryDetail errors. Catching it handles all three subtypes.
''' </summary>
<Serializable()> _
Public Class CallEntryDetailException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class CallEntryDetailNotFoundException
    Inherits CallEntryDetailException
    Private m_Condition As String

    Public Sub New(ByVal CallEntryDetailCondition As String)
        MyBase.New("CallEntryDetail Not Found")
        ' Assigned once here and exposed only through the read-only property below.
        m_Condition = CallEntryDetailCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For a condition of "CallId = 15" this returns that text. For "" or Nothing it
            ' returns "Condition not specified in the exception".
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class CallEntryDetailOverflowException
    Inherits CallEntryDetailException
    Private m_Condition As String

    Public Sub New(ByVal CallEntryDetailCondition As String)
        MyBase.New("CallEntryDetail Overflow")
        m_Condition = CallEntryDetailCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Applies the same fallback to the overflow condition.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentCallEntryDetailException
    Inherits CallEntryDetailException

    Public Sub New()
        MyBase.New("No Current CallEntryDetail")
    End Sub

End Class
#End Region
