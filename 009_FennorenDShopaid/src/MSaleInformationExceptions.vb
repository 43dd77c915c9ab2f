''' <summary>
''' Builds the MSaleInformation exception family: a base type that forwards any message to
''' DShopaidException, and three specific errors with constant messages. Catching
''' MSaleInformationException handles all three, while catching a subclass handles only that case.
''' Only the not-found and overflow types carry a condition string.
''' </summary>
<Serializable()> _
Public Class MSaleInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MSaleInformationNotFoundException
    Inherits MSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MSaleInformationCondition As String)
        MyBase.New("MSaleInformation Not Found")
        m_Condition = MSaleInformationCondition
    End Sub
End Class

<Serializable()> _
Public Class MSaleInformationOverflowException
    Inherits MSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' For example, an overflow raised with "Count>100" reports that text, and one raised
            ' with "" reports the fallback sentence.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MSaleInformationCondition As String)
        MyBase.New("MSaleInformation Overflow")
        m_Condition = MSaleInformationCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMSaleInformationException
    Inherits MSaleInformationException
    Public Sub New()
        MyBase.New("No Current MSaleInformation")
    End Sub
End Class
