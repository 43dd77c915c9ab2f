' Declares the ExecutiveLog exceptions: a base passing its message to PNetException, a
' parameterless NoCurrent variant, and NotFound and Overflow variants that record the searched
' condition. Catching ExecutiveLogException handles all four types.
#Region " NoCurrentExecutiveLogException "

<Serializable()> _
Public Class NoCurrentExecutiveLogException
    Inherits ExecutiveLogException

    Public Sub New()
        MyBase.New("No Current ExecutiveLog")
    End Sub

End Class

#End Region

#Region " ExecutiveLogException "

<Serializable()> _
Public Class ExecutiveLogException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " ExecutiveLogNotFoundException "

<Serializable()> _
Public Class ExecutiveLogNotFoundException
    Inherits ExecutiveLogException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and an empty string both count as unspecified here, because Visual Basic
            ' treats Nothing as equal to "".
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal ExecutiveLogCondition As String)
        ' The message stays fixed; the condition is kept only in m_Condition.
        MyBase.New("ExecutiveLog Not Found")
        m_Condition = ExecutiveLogCondition
    End Sub

End Class

#End Region

#Region " ExecutiveLogOverflowException "

<Serializable()> _
Public Class ExecutiveLogOverflowException
    Inherits ExecutiveLogException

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

    Public Sub New(ByVal ExecutiveLogCondition As String)
        ' Overflow uses the same storage, read back through OverflowCondition.
        MyBase.New("ExecutiveLog Overflow")
        m_Condition = ExecutiveLogCondition
    End Sub

End Class

#End Region
