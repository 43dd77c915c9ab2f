' Error hierarchy for BatchAttributeValue operations. BatchAttributeValueException passes any
' message on to DShopaidException. The not-found, overflow and no-current types derive from it,
' and each supplies its own fixed message. The not-found and overflow types also store a condition
' string that callers read back through a property.
#Region "BatchAttributeValue Exceptions"
''' <summary>
''' Base of the three types below. A Catch of this type also catches them, and a Catch of
''' DShopaidException catches this one.
''' </summary>
<Serializable()> _
Public Class BatchAttributeValueException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BatchAttributeValueNotFoundException
    Inherits BatchAttributeValueException
    ''' <summary>
    ''' Set once in the constructor and never changed afterwards.
    ''' </summary>
    Private m_Condition As String

    Public Sub New(ByVal BatchAttributeValueCondition As String)
        MyBase.New("BatchAttributeValue Not Found")
        m_Condition = BatchAttributeValueCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, New BatchAttributeValueNotFoundException("") gives the fallback
            ' sentence, and "Id = 12" gives "Id = 12". Nothing counts as empty in VB string
            ' comparison.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BatchAttributeValueOverflowException
    Inherits BatchAttributeValueException
    Private m_Condition As String

    Public Sub New(ByVal BatchAttributeValueCondition As String)
        MyBase.New("BatchAttributeValue Overflow")
        m_Condition = BatchAttributeValueCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Same fallback rule as FailedCondition: an empty or Nothing condition returns the
            ' default sentence instead of a blank.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBatchAttributeValueException
    Inherits BatchAttributeValueException

    Public Sub New()
        MyBase.New("No Current BatchAttributeValue")
    End Sub

End Class
#End Region
