' Defines the ExecutiveDistributorLinkApproved exception family, all derived from
' ExecutiveDistributorLinkApprovedException, which only forwards a message to PNetException. The
' NoCurrent variant carries a fixed message. The NotFound and Overflow variants keep the failing
' condition, append it to their message after a prefix, and expose it through a read-only
' property.
#Region " NoCurrentExecutiveDistributorLinkApprovedException "

<Serializable()> _
Public Class NoCurrentExecutiveDistributorLinkApprovedException
     Inherits ExecutiveDistributorLinkApprovedException

    Public Sub New()
        MyBase.New("No Current ExecutiveDistributorLinkApproved")
    End Sub

End Class

#End Region

#Region " ExecutiveDistributorLinkApprovedException "

<Serializable()> _
Public Class ExecutiveDistributorLinkApprovedException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " ExecutiveDistributorLinkApprovedNotFoundException "

<Serializable()> _
Public Class ExecutiveDistributorLinkApprovedNotFoundException
     Inherits ExecutiveDistributorLinkApprovedException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing compares equal to "" in Visual Basic, so a missing condition and an empty
            ' one both yield the placeholder text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal ExecutiveDistributorLinkApprovedCondition As String)
        ' A condition of "Code=5" gives the message "ExecutiveDistributorLinkApproved Not Found :
        ' Code=5".
        MyBase.New("ExecutiveDistributorLinkApproved Not Found : " & ExecutiveDistributorLinkApprovedCondition)
        m_Condition = ExecutiveDistributorLinkApprovedCondition
    End Sub

End Class

#End Region

#Region " ExecutiveDistributorLinkApprovedOverflowException "

<Serializable()> _
Public Class ExecutiveDistributorLinkApprovedOverflowException
     Inherits ExecutiveDistributorLinkApprovedException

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

    Public Sub New(ByVal ExecutiveDistributorLinkApprovedCondition As String)
        ' Same message layout as NotFound, with Overflow in place of Not Found.
        MyBase.New("ExecutiveDistributorLinkApproved Overflow : " & ExecutiveDistributorLinkApprovedCondition)
        m_Condition = ExecutiveDistributorLinkApprovedCondition
    End Sub

End Class

#End Region
