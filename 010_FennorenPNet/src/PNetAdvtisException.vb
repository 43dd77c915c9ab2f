' Provides the PNetAdvtis exception types under PNetException: a message-carrying base, a
' NoCurrent type with fixed text, and NotFound and Overflow types. The last two pair a fixed
' message with a stored condition string exposed through a read-only property.
#Region " NoCurrentPNetAdvtisException "

<Serializable()> _
Public Class NoCurrentPNetAdvtisException
     Inherits PNetAdvtisException

    Public Sub New()
        MyBase.New("No Current PNetAdvtis")
    End Sub

End Class

#End Region

#Region " PNetAdvtisException "

<Serializable()> _
Public Class PNetAdvtisException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " PNetAdvtisNotFoundException "

<Serializable()> _
Public Class PNetAdvtisNotFoundException
     Inherits PNetAdvtisException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Because Visual Basic treats Nothing as equal to "", both cases return the
            ' placeholder sentence.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal PNetAdvtisCondition As String)
        ' The condition is kept only in m_Condition, not in the message text.
        MyBase.New("PNetAdvtis Not Found")
        m_Condition = PNetAdvtisCondition
    End Sub

End Class

#End Region

#Region " PNetAdvtisOverflowException "

<Serializable()> _
Public Class PNetAdvtisOverflowException
     Inherits PNetAdvtisException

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

    ''' <summary>
    ''' Same handling as NotFound, exposed as OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal PNetAdvtisCondition As String)
        MyBase.New("PNetAdvtis Overflow")
        m_Condition = PNetAdvtisCondition
    End Sub

End Class

#End Region
