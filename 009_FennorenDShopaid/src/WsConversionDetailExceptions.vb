' Groups the WsConversionDetail exceptions under one base type, so a handler can catch that base
' to see all of them. The not-found and overflow subtypes pass a fixed message up and keep the
' caller's condition text, which is read back through a property that gives placeholder text when
' none was given.
#Region " WsConversionDetailException "

<Serializable()> Public Class WsConversionDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
#End Region

<Serializable()> Public Class WsConversionDetailNotFoundException
    Inherits WsConversionDetailException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing also lands in the fallback branch, since Visual Basic string comparison
            ' treats Nothing as equal to an empty string.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

#Region " Constructors "

    Public Sub New(ByVal WsConversionDetailCondition As String)
        MyBase.New("WsConversionDetail Not Found")
        m_Condition = WsConversionDetailCondition
    End Sub

#End Region

End Class

#Region " WsConversionDetailOverflowException "

<Serializable()> Public Class WsConversionDetailOverflowException
    Inherits WsConversionDetailException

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

    Public Sub New(ByVal WsConversionDetailCondition As String)
        MyBase.New("WsConversionDetail Overflow")
        m_Condition = WsConversionDetailCondition
    End Sub

#End Region

End Class
#End Region

#Region " NoCurrentWsConversionDetailException "

<Serializable()> Public Class NoCurrentWsConversionDetailException
    Inherits WsConversionDetailException

    ''' <summary>
    ''' Needs no condition, so it carries only its fixed message.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WsConversionDetail")
    End Sub
End Class
#End Region
