''' <summary>
''' Defines the MenuPermission4Roles exception hierarchy: a base class that hands any message to
''' DShopaidException, and three subclasses for the not-found, overflow and no-current cases.
''' Catching the base class handles all of them. The not-found and overflow types store the
''' condition given to their constructors and return it through a read-only property instead of
''' putting it in Message.
''' </summary>
<Serializable()> Public Class MenuPermission4RolesException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

<Serializable()> Public Class MenuPermission4RolesNotFoundException
    Inherits MenuPermission4RolesException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property
    Public Sub New(ByVal MenuPermission4RolesCondition As String)
        MyBase.New("MenuPermission4Roles Not Found")
        m_Condition = MenuPermission4RolesCondition
    End Sub
End Class


<Serializable()> Public Class MenuPermission4RolesOverflowException
    Inherits MenuPermission4RolesException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns a condition such as "RoleId=2" unchanged, but returns the placeholder when
            ' the condition is "" or Nothing.
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MenuPermission4RolesCondition As String)

        MyBase.New("MenuPermission4Roles Overflow")

        m_Condition = MenuPermission4RolesCondition

    End Sub
End Class

<Serializable()> Public Class NoCurrentMenuPermission4RolesException
    Inherits MenuPermission4RolesException

    Public Sub New()

        MyBase.New("No Current MenuPermission4Roles")

    End Sub

End Class
