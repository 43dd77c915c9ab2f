' Error types for BatchAttribute operations: one for a record that was not found, one for an
' overflow, and one for when there is no current BatchAttribute. All three inherit
' BatchAttributeException, so one Catch of that type handles the whole set. The first two also
' carry the caller's condition text separately from their fixed message.
#Region "BatchAttribute Exceptions"

<Serializable()> _
Public Class BatchAttributeNotFoundException
    Inherits BatchAttributeException
    ''' <summary>
    ''' Holds the condition exactly as passed in. It is read back only through FailedCondition.
    ''' </summary>
    Private m_Condition As String

    Public Sub New(ByVal BatchAttributeCondition As String)
        MyBase.New("BatchAttribute Not Found")
        m_Condition = BatchAttributeCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB's string "<>" treats Nothing as "", so both a null and an empty condition give
            ' the fallback text. A condition of "Code = 7" comes back unchanged.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BatchAttributeOverflowException
    Inherits BatchAttributeException
    Private m_Condition As String

    Public Sub New(ByVal BatchAttributeCondition As String)
        MyBase.New("BatchAttribute Overflow")
        m_Condition = BatchAttributeCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBatchAttributeException
    Inherits BatchAttributeException

    Public Sub New()
        ' There is no condition here, so the fixed message is the only detail this error carries.
        MyBase.New("No Current BatchAttribute")
    End Sub

End Class
#End Region
