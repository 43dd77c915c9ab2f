''' <summary>
''' Signals an overflow in WsConversionAbstract handling. The constructor stores the caller's
''' condition text next to a fixed base message, and OverflowCondition returns that text, or a
''' fallback when it is null or empty.
''' </summary>
<Serializable()> Public Class WsConversionAbstractOverflowException
    Inherits WsConversionAbstractException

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

    Public Sub New(ByVal WsConversionAbstractCondition As String)
        MyBase.New("WsConversionAbstract Overflow")
        m_Condition = WsConversionAbstractCondition
    End Sub
End Class
