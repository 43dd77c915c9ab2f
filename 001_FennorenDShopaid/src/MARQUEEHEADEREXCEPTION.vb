' Declares a MarqueeHeader exception base over DShopaidException and three subclasses with fixed
' messages for not-found, overflow and no-current cases. Catching MarqueeHeaderException covers
' all three. The not-found and overflow types also hold the caller's condition string, read back
' through a property that falls back to a default text when the string is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MarqueeHeaderException
	Inherits DShopaidException

#Region "Constructors"
	''' <summary>
	''' The subclasses call this with their fixed text, but the constructor is public, so other code
	''' can raise the base type with any message.
	''' </summary>
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MarqueeHeaderNotFoundException
	Inherits MarqueeHeaderException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MarqueeHeaderCondition As String)
		MyBase.New("MarqueeHeader Not Found")
		m_Condition = MarqueeHeaderCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MarqueeHeaderOverflowException
	Inherits MarqueeHeaderException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			' A Nothing condition passes this test as equal to "" under VB's = operator, so it
			' also gets the fallback text.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MarqueeHeaderCondition As String)
		MyBase.New("MarqueeHeader Overflow")
		m_Condition = MarqueeHeaderCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMarqueeHeaderException
	Inherits MarqueeHeaderException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MarqueeHeader")
	End Sub

#End Region
End Class
