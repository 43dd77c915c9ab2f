' Provides MCustomerAckHeader exceptions: a base forwarding any message to DShopaidException, and
' not-found, overflow and no-current subclasses with fixed messages. One catch of
' MCustomerAckHeaderException covers all three. The not-found and overflow types also capture a
' condition string. A read-only property returns it, or a default text when it is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MCustomerAckHeaderException
	Inherits DShopaidException

#Region "Constructors"
	''' <summary>
	''' This is the subclasses' only path to DShopaidException, and each passes its own fixed text.
	''' </summary>
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MCustomerAckHeaderNotFoundException
	Inherits MCustomerAckHeaderException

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
	Public Sub New(ByVal MCustomerAckHeaderCondition As String)
		MyBase.New("MCustomerAckHeader Not Found")
		m_Condition = MCustomerAckHeaderCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MCustomerAckHeaderOverflowException
	Inherits MCustomerAckHeaderException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			' VB treats Nothing as equal to "", so a Nothing condition gets the default as well.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MCustomerAckHeaderCondition As String)
		MyBase.New("MCustomerAckHeader Overflow")
		m_Condition = MCustomerAckHeaderCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMCustomerAckHeaderException
	Inherits MCustomerAckHeaderException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MCustomerAckHeader")
	End Sub

#End Region
End Class
