' Declares the PNetDivision exceptions under PNetException. The base forwards any message, and
' NoCurrent uses a fixed one. NotFound and Overflow each save the searched condition alongside a
' fixed message and expose it through their own read-only property.
#Region " NoCurrentPNetDivisionException "

<Serializable()> _
Public Class NoCurrentPNetDivisionException
     Inherits PNetDivisionException

    Public Sub New()
        MyBase.New("No Current PNetDivision")
    End Sub

End Class

#End Region

#Region " PNetDivisionException "

<Serializable()> _
Public Class PNetDivisionException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " PNetDivisionNotFoundException "

<Serializable()> _
Public Class PNetDivisionNotFoundException
     Inherits PNetDivisionException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' An empty or Nothing condition returns the placeholder, since Visual Basic treats the
            ' two as equal.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal PNetDivisionCondition As String)
        ' The condition is not part of the message and is reachable only through FailedCondition.
        MyBase.New("PNetDivision Not Found")
        m_Condition = PNetDivisionCondition
    End Sub

End Class

#End Region

#Region " PNetDivisionOverflowException "

<Serializable()> _
Public Class PNetDivisionOverflowException
     Inherits PNetDivisionException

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
    ''' Kept exactly as in NotFound and read back via OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal PNetDivisionCondition As String)
        MyBase.New("PNetDivision Overflow")
        m_Condition = PNetDivisionCondition
    End Sub

End Class

#End Region
