' Builds the ExecutiveRegister exception hierarchy under PNetException. The base type carries any
' message, and NoCurrent supplies its own fixed text. NotFound and Overflow each keep the
' condition they were given and return it from a read-only property, separate from their fixed
' messages.
#Region " NoCurrentExecutiveRegisterException "

<Serializable()> _
Public Class NoCurrentExecutiveRegisterException
     Inherits ExecutiveRegisterException

    Public Sub New()
        MyBase.New("No Current ExecutiveRegister")
    End Sub

End Class

#End Region

#Region " ExecutiveRegisterException "

<Serializable()> _
Public Class ExecutiveRegisterException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " ExecutiveRegisterNotFoundException "

<Serializable()> _
Public Class ExecutiveRegisterNotFoundException
     Inherits ExecutiveRegisterException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns placeholder text when the stored condition is Nothing or empty, since Visual
            ' Basic compares Nothing equal to "".
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal ExecutiveRegisterCondition As String)
        ' The message never includes the condition; read FailedCondition for it.
        MyBase.New("ExecutiveRegister Not Found")
        m_Condition = ExecutiveRegisterCondition
    End Sub

End Class

#End Region

#Region " ExecutiveRegisterOverflowException "

<Serializable()> _
Public Class ExecutiveRegisterOverflowException
     Inherits ExecutiveRegisterException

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
    ''' Mirrors NotFound, exposing the stored text through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal ExecutiveRegisterCondition As String)
        MyBase.New("ExecutiveRegister Overflow")
        m_Condition = ExecutiveRegisterCondition
    End Sub

End Class

#End Region
