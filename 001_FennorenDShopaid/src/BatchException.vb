' Batch failures are grouped under BatchException, which derives from DShopaidException. The
' not-found and overflow types record the condition that failed and report it through a property,
' using a default sentence when none was given. The no-current type carries only its fixed
' message.
#Region "Batch Exceptions"
''' <summary>
''' Lets callers raise a Batch error with any message, or catch every Batch error with one handler.
''' </summary>
<Serializable()> _
Public Class BatchException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BatchNotFoundException
    Inherits BatchException
    Private m_Condition As String

    Public Sub New(ByVal BatchCondition As String)
        MyBase.New("Batch Not Found")
        ' The condition is stored separately, so the Message stays "Batch Not Found" whatever the
        ' caller passes.
        m_Condition = BatchCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BatchOverflowException
    Inherits BatchException
    Private m_Condition As String

    Public Sub New(ByVal BatchCondition As String)
        MyBase.New("Batch Overflow")
        m_Condition = BatchCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' An empty or Nothing condition returns "Condition not specified in the exception".
            ' Any other text is returned as given.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBatchException
    Inherits BatchException

    Public Sub New()
        MyBase.New("No Current Batch")
    End Sub

End Class
#End Region
