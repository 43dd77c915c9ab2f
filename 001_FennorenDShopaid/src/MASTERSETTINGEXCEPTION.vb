' Declares MasterSetting exceptions: a base forwarding its message to DShopaidException, and
' not-found, overflow and no-current subclasses with fixed messages. The not-found and overflow
' types also hold a condition string given at construction. A read-only property returns that
' string, falling back to a default text when it is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MasterSettingException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MasterSettingNotFoundException
	Inherits MasterSettingException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' In VB, Nothing = "" is True, so both Nothing and an empty string return the
			' fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MasterSettingCondition As String)
		MyBase.New("MasterSetting Not Found")
		m_Condition = MasterSettingCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MasterSettingOverflowException
	Inherits MasterSettingException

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
	Public Sub New(ByVal MasterSettingCondition As String)
		MyBase.New("MasterSetting Overflow")
		m_Condition = MasterSettingCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMasterSettingException
	Inherits MasterSettingException

#Region "Constructors"
	''' <summary>
	''' It stores no condition; callers can tell this case apart only by its type or its fixed
	''' message.
	''' </summary>
	Public Sub New()
		MyBase.New("No Current MasterSetting")
	End Sub

#End Region
End Class
