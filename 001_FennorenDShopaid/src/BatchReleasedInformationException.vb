' Exceptions for BatchReleasedInformation, arranged as a base type with three subtypes. Each
' subtype hard-codes its message in the call to the base constructor. The not-found and overflow
' subtypes keep a caller-supplied condition string and expose it read-only. When that string is
' empty they return a standard sentence instead.
#Region "BatchReleasedInformation Exceptions"
''' <summary>
''' Forwards its message unchanged to DShopaidException, so all BatchReleasedInformation errors
''' share one catchable ancestor.
''' </summary>
<Serializable()> _
Public Class BatchReleasedInformationException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BatchReleasedInformationNotFoundException
    Inherits BatchReleasedInformationException
    ''' <summary>
    ''' Private and assigned only in the constructor, so the condition cannot change after the
    ''' exception is created.
    ''' </summary>
    Private m_Condition As String

    Public Sub New(ByVal BatchReleasedInformationCondition As String)
        MyBase.New("BatchReleasedInformation Not Found")
        m_Condition = BatchReleasedInformationCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The If/Else picks the stored text unless it equals "", which in VB includes Nothing.
            ' "Batch = 3" therefore returns "Batch = 3".
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BatchReleasedInformationOverflowException
    Inherits BatchReleasedInformationException
    Private m_Condition As String

    Public Sub New(ByVal BatchReleasedInformationCondition As String)
        MyBase.New("BatchReleasedInformation Overflow")
        m_Condition = BatchReleasedInformationCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the default sentence when the overflow condition is empty or Nothing.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBatchReleasedInformationException
    Inherits BatchReleasedInformationException

    Public Sub New()
        MyBase.New("No Current BatchReleasedInformation")
    End Sub

End Class
#End Region
