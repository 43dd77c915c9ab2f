' Exceptions for STrans records. STransException wraps DShopaidException with a caller-chosen
' message. Three subclasses pin fixed messages: no current record, not found, and overflow. The
' last two also store a condition string and expose it through a read-only property that falls
' back to a default text when the condition is null or empty.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSTransException
     Inherits STransException
    Public Sub New()
        MyBase.New("No Current STrans")
    End Sub
    
End Class

''' <summary>
''' Shared base class, so one Catch clause for STransException handles all three variants.
''' </summary>
<Serializable()> Public Class STransException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class STransNotFoundException
     Inherits STransException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A null condition also fails this test, because Visual Basic compares Nothing as "".
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The condition is not appended to Message, so read FailedCondition for the detail.
    ''' </summary>
    Public Sub New(ByVal STransCondition As String)
        MyBase.New("STrans Not Found")
        m_Condition = STransCondition
    End Sub
    
End Class

<Serializable()> Public Class STransOverflowException
     Inherits STransException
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
    
    Public Sub New(ByVal STransCondition As String)
        MyBase.New("STrans Overflow")
        m_Condition = STransCondition
    End Sub
    
End Class
