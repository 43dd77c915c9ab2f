' Exceptions for State records. StateException takes any message and hands it to
' DShopaidException. The no-current, not-found and overflow subclasses each pass a fixed string.
' The not-found and overflow types also carry a condition string, and a read-only property returns
' it or a default text when it is blank or null.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentStateException
     Inherits StateException
    Public Sub New()
        MyBase.New("No Current State")
    End Sub
    
End Class

<Serializable()> Public Class StateException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class StateNotFoundException
     Inherits StateException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" compare equal here, so both cases return the fallback rather than an
            ' empty value.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Callers catching StateException need to downcast to this type to read FailedCondition.
    ''' </summary>
    Public Sub New(ByVal StateCondition As String)
        MyBase.New("State Not Found")
        m_Condition = StateCondition
    End Sub
    
End Class

<Serializable()> Public Class StateOverflowException
     Inherits StateException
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
    
    Public Sub New(ByVal StateCondition As String)
        MyBase.New("State Overflow")
        m_Condition = StateCondition
    End Sub
    
End Class
