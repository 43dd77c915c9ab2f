' Sets out the PNetArea exception family, whose base passes its message to PNetException.
' NoCurrent has a fixed message. NotFound and Overflow remember the condition passed to them and
' return it from a property, while their messages stay fixed.
#Region " NoCurrentPNetAreaException "

<Serializable()> _
Public Class NoCurrentPNetAreaException
     Inherits PNetAreaException

    Public Sub New()
        MyBase.New("No Current PNetArea")
    End Sub

End Class

#End Region

#Region " PNetAreaException "

<Serializable()> _
Public Class PNetAreaException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " PNetAreaNotFoundException "

<Serializable()> _
Public Class PNetAreaNotFoundException
     Inherits PNetAreaException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of Nothing or "" falls through to the placeholder text, since the two
            ' compare equal in Visual Basic.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal PNetAreaCondition As String)
        ' The message omits the condition; read FailedCondition for it.
        MyBase.New("PNetArea Not Found")
        m_Condition = PNetAreaCondition
    End Sub

End Class

#End Region

#Region " PNetAreaOverflowException "

<Serializable()> _
Public Class PNetAreaOverflowException
     Inherits PNetAreaException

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
    ''' Same storage as NotFound, exposed through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal PNetAreaCondition As String)
        MyBase.New("PNetArea Overflow")
        m_Condition = PNetAreaCondition
    End Sub

End Class

#End Region
