' Exceptions for CategoryMaster. CategoryMasterException forwards a message to DShopaidException
' and is the base of three subtypes with fixed messages. The not-found and overflow subtypes keep
' a caller-given condition. Their read-only properties return it, or a default sentence when it is
' blank.
#Region "CategoryMaster Exceptions"
''' <summary>
''' The shared base type, so one handler can catch every CategoryMaster error.
''' </summary>
<Serializable()> _
Public Class CategoryMasterException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class CategoryMasterNotFoundException
    Inherits CategoryMasterException
    Private m_Condition As String

    Public Sub New(ByVal CategoryMasterCondition As String)
        MyBase.New("CategoryMaster Not Found")
        ' The only state that differs between instances. The message text never changes.
        m_Condition = CategoryMasterCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both fail the "<>" test in VB, so either one returns the default
            ' sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class CategoryMasterOverflowException
    Inherits CategoryMasterException
    Private m_Condition As String

    Public Sub New(ByVal CategoryMasterCondition As String)
        MyBase.New("CategoryMaster Overflow")
        m_Condition = CategoryMasterCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' A condition such as "Level > 5" is returned unchanged, and a blank one gives the
            ' default sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentCategoryMasterException
    Inherits CategoryMasterException

    Public Sub New()
        ' Takes no arguments, so this error carries only its fixed message.
        MyBase.New("No Current CategoryMaster")
    End Sub

End Class
#End Region
