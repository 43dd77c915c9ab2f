' Supplies the WsConversionStatus exceptions, all deriving from one base that passes its message
' to DShopaidException. The not-found and overflow subtypes keep a caller-supplied condition
' beside a fixed message and expose it read-only, substituting placeholder text when it is empty.
' The no-current subtype holds only its message.
#Region " WsConversionStatusException "

<Serializable()> Public Class WsConversionStatusException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
#End Region

<Serializable()> Public Class WsConversionStatusNotFoundException
    Inherits WsConversionStatusException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing condition also gets the placeholder, since Visual Basic string comparison
            ' treats Nothing and an empty string as equal.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

#Region " Constructors "

    Public Sub New(ByVal WsConversionStatusCondition As String)
        MyBase.New("WsConversionStatus Not Found")
        m_Condition = WsConversionStatusCondition
    End Sub

#End Region

End Class

#Region " WsConversionStatusOverflowException "

<Serializable()> Public Class WsConversionStatusOverflowException
    Inherits WsConversionStatusException

    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

#Region " Constructors "

    Public Sub New(ByVal WsConversionStatusCondition As String)
        ' The base message is fixed, so callers can tell overflow cases apart only through the
        ' stored condition text.
        MyBase.New("WsConversionStatus Overflow")
        m_Condition = WsConversionStatusCondition
    End Sub

#End Region

End Class
#End Region

#Region " NoCurrentWsConversionStatusException "

<Serializable()> Public Class NoCurrentWsConversionStatusException
    Inherits WsConversionStatusException

    Public Sub New()
        MyBase.New("No Current WsConversionStatus")
    End Sub
End Class
#End Region
