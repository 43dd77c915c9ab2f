''' <summary>
''' Defines the exceptions for AdvanceChequeInfo4Customer problems. The base type forwards any
''' message to DShopaidException. Three subclasses fix their own message. The not-found and overflow
''' subclasses also store the condition string given to their constructor and expose it through a
''' read-only property. Handlers can catch the base type to cover every variant, or catch one
''' subclass to read its condition.
''' </summary>
<Serializable()> _
Public Class AdvanceChequeInfo4CustomerException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class AdvanceChequeInfo4CustomerNotFoundException
    Inherits AdvanceChequeInfo4CustomerException
    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and an empty string compare equal in VB, so both return the fallback text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    Public Sub New(ByVal AdvanceChequeInfo4CustomerCondition As String)
        MyBase.New("AdvanceChequeInfo4Customer Not Found")
        m_Condition = AdvanceChequeInfo4CustomerCondition
    End Sub
End Class

<Serializable()> _
Public Class AdvanceChequeInfo4CustomerOverflowException
    Inherits AdvanceChequeInfo4CustomerException
    Dim m_Condition As String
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
    ''' The message is always the fixed text, so callers read OverflowCondition, not Message, to
    ''' learn which condition overflowed.
    ''' </summary>
    Public Sub New(ByVal AdvanceChequeInfo4CustomerCondition As String)
        MyBase.New("AdvanceChequeInfo4Customer Overflow")
        m_Condition = AdvanceChequeInfo4CustomerCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentAdvanceChequeInfo4CustomerException
    Inherits AdvanceChequeInfo4CustomerException
    Public Sub New()
        MyBase.New("No Current AdvanceChequeInfo4Customer")
    End Sub
End Class
