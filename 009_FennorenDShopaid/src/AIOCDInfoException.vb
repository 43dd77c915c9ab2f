''' <summary>
''' Defines the exceptions raised for AIOCDInfo problems. A base type takes a caller-supplied
''' message, and three subclasses fix their own message instead. The not-found and overflow
''' subclasses also keep the text of the condition that failed. Every message passes up through
''' DShopaidException, so a handler that catches the base type covers all three cases.
''' </summary>
<Serializable()> _
Public Class AIOCDInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class AIOCDInfoNotFoundException
    Inherits AIOCDInfoException
    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB treats Nothing as equal to an empty string here, so a null condition and an empty
            ' condition both return the fallback text rather than an empty value.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    Public Sub New(ByVal AIOCDInfoCondition As String)
        MyBase.New("AIOCDInfo Not Found")
        m_Condition = AIOCDInfoCondition
    End Sub
End Class

<Serializable()> _
Public Class AIOCDInfoOverflowException
    Inherits AIOCDInfoException
    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    Public Sub New(ByVal AIOCDInfoCondition As String)
        MyBase.New("AIOCDInfo Overflow")
        m_Condition = AIOCDInfoCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentAIOCDInfoException
    Inherits AIOCDInfoException
    Public Sub New()
        MyBase.New("No Current AIOCDInfo")
    End Sub
End Class
