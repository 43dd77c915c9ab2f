' Declares MenuPermission4Roles exceptions: a base forwarding its message to DShopaidException,
' and not-found, overflow and no-current subclasses that each pass a fixed text. Since all three
' inherit the base, one catch of MenuPermission4RolesException handles any of them. The not-found
' and overflow types also keep a condition string from the constructor and return it through a
' read-only property that defaults on empty input.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MenuPermission4RolesException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MenuPermission4RolesNotFoundException
	Inherits MenuPermission4RolesException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' In VB, Nothing compares equal to "", so a Nothing condition also gets the fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MenuPermission4RolesCondition As String)
		MyBase.New("MenuPermission4Roles Not Found")
		m_Condition = MenuPermission4RolesCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MenuPermission4RolesOverflowException
	Inherits MenuPermission4RolesException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MenuPermission4RolesCondition As String)
		MyBase.New("MenuPermission4Roles Overflow")
		m_Condition = MenuPermission4RolesCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMenuPermission4RolesException
	Inherits MenuPermission4RolesException

#Region "Constructors"
	''' <summary>
	''' No condition is taken or stored; the fixed message is all this type carries.
	''' </summary>
	Public Sub New()
		MyBase.New("No Current MenuPermission4Roles")
	End Sub

#End Region
End Class
