' Exceptions for status change details. StatusChangeDetailsException is the common base, passing
' its message to DShopaidException. Three subclasses fix their messages: no current record, not
' found, and overflow. The not-found and overflow types keep the condition that triggered the
' throw and expose it read-only, substituting a standard sentence when the condition is null or
' empty.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentStatusChangeDetailsException
     Inherits StatusChangeDetailsException
    Public Sub New()
        MyBase.New("No Current StatusChangeDetails")
    End Sub
    
End Class

<Serializable()> Public Class StatusChangeDetailsException
     Inherits DShopaidException
    ''' <summary>
    ''' Any text given here becomes Message unchanged. Subclasses use this to fix their own wording.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class StatusChangeDetailsNotFoundException
     Inherits StatusChangeDetailsException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic string comparison counts Nothing as "", so a null condition never
            ' reaches the caller as Nothing.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal StatusChangeDetailsCondition As String)
        MyBase.New("StatusChangeDetails Not Found")
        m_Condition = StatusChangeDetailsCondition
    End Sub
    
End Class

<Serializable()> Public Class StatusChangeDetailsOverflowException
     Inherits StatusChangeDetailsException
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
    ''' The overflow wording is constant, and the varying detail lives only in m_Condition.
    ''' </summary>
    Public Sub New(ByVal StatusChangeDetailsCondition As String)
        MyBase.New("StatusChangeDetails Overflow")
        m_Condition = StatusChangeDetailsCondition
    End Sub
    
End Class
