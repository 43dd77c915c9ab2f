' Error types for CBank: a base forwarding to DShopaidException, and three subtypes with fixed
' messages. The not-found and overflow subtypes record a condition string. When that string is
' blank, they report a standard sentence in its place.
#Region "CBank Exceptions"
''' <summary>
''' Common ancestor of the CBank errors, catchable as a group.
''' </summary>
<Serializable()> _
Public Class CBankException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class CBankNotFoundException
    Inherits CBankException
    Private m_Condition As String

    Public Sub New(ByVal CBankCondition As String)
        MyBase.New("CBank Not Found")
        ' The per-instance detail. The message "CBank Not Found" is the same for every instance.
        m_Condition = CBankCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB's "<>" treats Nothing as "", so an unset or empty condition returns the standard
            ' sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class CBankOverflowException
    Inherits CBankException
    Private m_Condition As String

    Public Sub New(ByVal CBankCondition As String)
        MyBase.New("CBank Overflow")
        m_Condition = CBankCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the overflow condition, or the standard sentence when it is blank.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentCBankException
    Inherits CBankException

    Public Sub New()
        MyBase.New("No Current CBank")
    End Sub

End Class
#End Region
