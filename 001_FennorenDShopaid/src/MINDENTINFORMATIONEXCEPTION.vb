' Defines MIndentInformation exceptions: a base class that passes its message to
' DShopaidException, and three subclasses with fixed messages. Catching
' MIndentInformationException covers all of them. The not-found and overflow types also capture a
' condition string set once at construction. A read-only property returns it, or a default text
' when the string is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MIndentInformationException
	Inherits DShopaidException

#Region "Constructors"
	''' <summary>
	''' This is the only route from the subclasses to DShopaidException, and each supplies its own
	''' fixed message.
	''' </summary>
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MIndentInformationNotFoundException
	Inherits MIndentInformationException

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
	Public Sub New(ByVal MIndentInformationCondition As String)
		MyBase.New("MIndentInformation Not Found")
		m_Condition = MIndentInformationCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MIndentInformationOverflowException
	Inherits MIndentInformationException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			' VB's = operator treats Nothing as "", so it returns the default text too.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MIndentInformationCondition As String)
		MyBase.New("MIndentInformation Overflow")
		m_Condition = MIndentInformationCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMIndentInformationException
	Inherits MIndentInformationException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MIndentInformation")
	End Sub

#End Region
End Class
