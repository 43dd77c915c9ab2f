' Two exceptions for pending cheques, both deriving from SPendingChequeException: a not-found
' error and an overflow error. Each constructor fixes the Message and stores the caller's
' condition text in a private field. A read-only property returns that text, or a fallback string
' when none was given.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class SPendingChequeNotFoundException
     Inherits SPendingChequeException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic treats Nothing as equal to "" in this comparison, so a null condition
            ' and an empty one both return the fallback text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The condition is kept apart from Message, so a handler that logs only Message will not see
    ''' it.
    ''' </summary>
    Public Sub New(ByVal SPendingChequeCondition As String)
        MyBase.New("SPendingCheque Not Found")
        m_Condition = SPendingChequeCondition
    End Sub
    
End Class

<Serializable()> Public Class SPendingChequeOverflowException
     Inherits SPendingChequeException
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
    
    Public Sub New(ByVal SPendingChequeCondition As String)
        MyBase.New("SPendingCheque Overflow")
        m_Condition = SPendingChequeCondition
    End Sub
    
End Class
