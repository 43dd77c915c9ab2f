' Two CCreditDebitNote errors, not-found and overflow, share the base CCreditDebitNoteException,
' which forwards its message to DShopaidException. Each one fixes its own message and keeps the
' caller's condition. Its read-only property returns that condition, or a default sentence when it
' is blank.
#Region "CCreditDebitNote Exceptions"
''' <summary>
''' The shared base, so one handler can catch both CCreditDebitNote errors.
''' </summary>
<Serializable()> _
Public Class CCreditDebitNoteException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class CCreditDebitNoteNotFoundException
    Inherits CCreditDebitNoteException
    Private m_Condition As String

    Public Sub New(ByVal CCreditDebitNoteCondition As String)
        MyBase.New("CCreditDebitNote Not Found")
        ' The condition is held apart from the constant message so callers can report it
        ' separately.
        m_Condition = CCreditDebitNoteCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" are equal under VB's "<>", so both return the default sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class CCreditDebitNoteOverflowException
    Inherits CCreditDebitNoteException
    Private m_Condition As String

    Public Sub New(ByVal CCreditDebitNoteCondition As String)
        MyBase.New("CCreditDebitNote Overflow")
        m_Condition = CCreditDebitNoteCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the overflow condition, or the default sentence if it is blank.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

#End Region
