' Declares the exception hierarchy for WsConversionStageDetail: a base type that forwards any
' message, plus not-found, overflow and no-current subtypes that each supply their own fixed
' message. The first two also store a condition string from the constructor, and their read-only
' property returns it, or a placeholder sentence when it is empty.
#Region " WsConversionStageDetailException "

<Serializable()> Public Class WsConversionStageDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
#End Region

<Serializable()> Public Class WsConversionStageDetailNotFoundException
    Inherits WsConversionStageDetailException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Because Visual Basic compares Nothing as equal to an empty string, a null condition
            ' returns the placeholder here rather than Nothing.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

#Region " Constructors "

    Public Sub New(ByVal WsConversionStageDetailCondition As String)
        MyBase.New("WsConversionStageDetail Not Found")
        m_Condition = WsConversionStageDetailCondition
    End Sub

#End Region

End Class

#Region " WsConversionStageDetailOverflowException "

<Serializable()> Public Class WsConversionStageDetailOverflowException
    Inherits WsConversionStageDetailException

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

    ''' <summary>
    ''' The condition is stored as given, with no check, and the property getter decides what to
    ''' return for an empty value.
    ''' </summary>
    Public Sub New(ByVal WsConversionStageDetailCondition As String)
        MyBase.New("WsConversionStageDetail Overflow")
        m_Condition = WsConversionStageDetailCondition
    End Sub

#End Region

End Class
#End Region

#Region " NoCurrentWsConversionStageDetailException "

<Serializable()> Public Class NoCurrentWsConversionStageDetailException
    Inherits WsConversionStageDetailException

    Public Sub New()
        MyBase.New("No Current WsConversionStageDetail")
    End Sub
End Class
#End Region
