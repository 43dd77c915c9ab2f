' Sets up MarqueeSetting exceptions: a base that hands its message to DShopaidException, and
' not-found, overflow and no-current subclasses, each with a fixed message. The not-found and
' overflow types keep a condition string from their constructor. Their read-only property returns
' that string, or a default text when it is empty or Nothing.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MarqueeSettingException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MarqueeSettingNotFoundException
	Inherits MarqueeSettingException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' VB's = operator treats Nothing as "", so both fall through to the default text
			' below.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MarqueeSettingCondition As String)
		MyBase.New("MarqueeSetting Not Found")
		m_Condition = MarqueeSettingCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MarqueeSettingOverflowException
	Inherits MarqueeSettingException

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
	Public Sub New(ByVal MarqueeSettingCondition As String)
		MyBase.New("MarqueeSetting Overflow")
		m_Condition = MarqueeSettingCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMarqueeSettingException
	Inherits MarqueeSettingException

#Region "Constructors"
	''' <summary>
	''' It takes no argument and stores no condition, so the fixed message is all this exception
	''' carries.
	''' </summary>
	Public Sub New()
		MyBase.New("No Current MarqueeSetting")
	End Sub

#End Region
End Class
