''' <summary>
''' Defines the NumberSeries exceptions: a base class under DShopaidException, a not-found type that
''' keeps the caller's condition beside a fixed message, and a no-current type that carries only its
''' message.
''' </summary>
<Serializable()> Public Class NumberSeriesException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

<Serializable()> Public Class NumberSeriesNotFoundException
    Inherits NumberSeriesException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition, or the fallback sentence when the condition is empty
            ' or Nothing.
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property
    Public Sub New(ByVal NumberSeriesCondition As String)
        MyBase.New("NumberSeries Not Found")
        m_Condition = NumberSeriesCondition
    End Sub
End Class


<Serializable()> Public Class NoCurrentNumberSeriesException
    Inherits NumberSeriesException

    Public Sub New()

        MyBase.New("No Current NumberSeries")

    End Sub

End Class
