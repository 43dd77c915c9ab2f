' Declares ModuleTabSetting exceptions: a base that hands its message to DShopaidException, and
' three subclasses, each passing a fixed message. The not-found and overflow types also store a
' condition string given at construction. A read-only property returns that string, or a default
' text when it is empty, and catching ModuleTabSettingException handles all three subclasses.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class ModuleTabSettingException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class ModuleTabSettingNotFoundException
	Inherits ModuleTabSettingException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' VB treats Nothing as equal to "", so both Nothing and empty conditions return the
			' fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal ModuleTabSettingCondition As String)
		MyBase.New("ModuleTabSetting Not Found")
		m_Condition = ModuleTabSettingCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class ModuleTabSettingOverflowException
	Inherits ModuleTabSettingException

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
	Public Sub New(ByVal ModuleTabSettingCondition As String)
		MyBase.New("ModuleTabSetting Overflow")
		m_Condition = ModuleTabSettingCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentModuleTabSettingException
	Inherits ModuleTabSettingException

#Region "Constructors"
	''' <summary>
	''' It takes no argument, so there is no condition to report beyond the fixed message.
	''' </summary>
	Public Sub New()
		MyBase.New("No Current ModuleTabSetting")
	End Sub

#End Region
End Class
