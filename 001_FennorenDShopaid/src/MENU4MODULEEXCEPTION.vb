' Defines Menu4Module exceptions: a base that forwards its message to DShopaidException, and three
' subclasses with fixed messages for not-found, overflow and no-current cases. The not-found and
' overflow types also keep a condition string set once in the constructor. A read-only property
' returns that string, falling back to a default when it is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class Menu4ModuleException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class Menu4ModuleNotFoundException
	Inherits Menu4ModuleException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' In VB, Nothing = "" is True, so a Nothing condition also returns the fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal Menu4ModuleCondition As String)
		MyBase.New("Menu4Module Not Found")
		m_Condition = Menu4ModuleCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class Menu4ModuleOverflowException
	Inherits Menu4ModuleException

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
	''' <summary>
	''' The condition is kept verbatim; the default text is substituted only when the property is
	''' read.
	''' </summary>
	Public Sub New(ByVal Menu4ModuleCondition As String)
		MyBase.New("Menu4Module Overflow")
		m_Condition = Menu4ModuleCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMenu4ModuleException
	Inherits Menu4ModuleException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current Menu4Module")
	End Sub

#End Region
End Class
