' Exceptions for spread header information. SpreadHeaderInfoException forwards a free-form message
' to DShopaidException. The no-current, not-found and overflow subclasses each set a constant
' message. The not-found and overflow types also store the caller's condition in a private field,
' which is returned by FailedCondition or OverflowCondition with a default text when the field is
' null or empty.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSpreadHeaderInfoException
     Inherits SpreadHeaderInfoException
    Public Sub New()
        MyBase.New("No Current SpreadHeaderInfo")
    End Sub
    
End Class

<Serializable()> Public Class SpreadHeaderInfoException
     Inherits DShopaidException
    ''' <summary>
    ''' The message passes up unchanged, so subclasses choose the text a handler sees in Message.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SpreadHeaderInfoNotFoundException
     Inherits SpreadHeaderInfoException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored text as given. An empty string or Nothing yields the fixed
            ' fallback instead, because Visual Basic's <> treats the two alike.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Message stays the same for every lookup; only m_Condition varies per throw.
    ''' </summary>
    Public Sub New(ByVal SpreadHeaderInfoCondition As String)
        MyBase.New("SpreadHeaderInfo Not Found")
        m_Condition = SpreadHeaderInfoCondition
    End Sub
    
End Class

<Serializable()> Public Class SpreadHeaderInfoOverflowException
     Inherits SpreadHeaderInfoException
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
    
    Public Sub New(ByVal SpreadHeaderInfoCondition As String)
        MyBase.New("SpreadHeaderInfo Overflow")
        m_Condition = SpreadHeaderInfoCondition
    End Sub
    
End Class
