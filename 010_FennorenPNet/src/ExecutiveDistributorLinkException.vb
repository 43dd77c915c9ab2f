' Defines the ExecutiveDistributorLink exceptions: a base that forwards its message to
' PNetException, a parameterless NoCurrent variant, and NotFound and Overflow variants that store
' a condition string. Both of those messages are fixed, so the condition can be read only through
' FailedCondition or OverflowCondition.
#Region " NoCurrentExecutiveDistributorLinkException "

<Serializable()> _
Public Class NoCurrentExecutiveDistributorLinkException
     Inherits ExecutiveDistributorLinkException

    Public Sub New()
        MyBase.New("No Current ExecutiveDistributorLink")
    End Sub

End Class

#End Region

#Region " ExecutiveDistributorLinkException "

<Serializable()> _
Public Class ExecutiveDistributorLinkException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " ExecutiveDistributorLinkNotFoundException "

<Serializable()> _
Public Class ExecutiveDistributorLinkNotFoundException
     Inherits ExecutiveDistributorLinkException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of Nothing or "" makes the property return placeholder text instead.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal ExecutiveDistributorLinkCondition As String)
        ' The condition is left out of the message, so anything that prints only Message will not
        ' show it.
        MyBase.New("ExecutiveDistributorLink Not Found")
        m_Condition = ExecutiveDistributorLinkCondition
    End Sub

End Class

#End Region

#Region " ExecutiveDistributorLinkOverflowException "

<Serializable()> _
Public Class ExecutiveDistributorLinkOverflowException
     Inherits ExecutiveDistributorLinkException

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
    ''' Stores the condition exactly as NotFound does, read back through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal ExecutiveDistributorLinkCondition As String)
        MyBase.New("ExecutiveDistributorLink Overflow")
        m_Condition = ExecutiveDistributorLinkCondition
    End Sub

End Class

#End Region
