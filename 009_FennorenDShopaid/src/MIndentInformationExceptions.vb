''' <summary>
''' Defines the error types for MIndentInformation records. All of them derive from one base class
''' under DShopaidException, so a caller can catch the whole family at once. The not-found and
''' overflow errors carry a fixed message plus a separate condition string, which a property
''' exposes. The no-current error carries only its message.
''' </summary>
<Serializable()> _
Public Class MIndentInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MIndentInformationNotFoundException
    Inherits MIndentInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB treats Nothing as equal to "", so a null or empty condition returns the fallback
            ' text instead of Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MIndentInformationCondition As String)
        MyBase.New("MIndentInformation Not Found")
        m_Condition = MIndentInformationCondition
    End Sub
End Class

<Serializable()> _
Public Class MIndentInformationOverflowException
    Inherits MIndentInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MIndentInformationCondition As String)
        MyBase.New("MIndentInformation Overflow")
        m_Condition = MIndentInformationCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMIndentInformationException
    Inherits MIndentInformationException
    Public Sub New()
        MyBase.New("No Current MIndentInformation")
    End Sub
End Class
