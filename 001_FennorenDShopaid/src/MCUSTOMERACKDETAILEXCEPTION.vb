' Declares the MCustomerAckDetail exception family: a base that passes its message to
' DShopaidException, and three subclasses that each use a fixed message. Because all three inherit
' the base, catching MCustomerAckDetailException handles any of them. The not-found and overflow
' types also store a condition string from their constructor and expose it through a read-only
' property with a default for empty values.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MCustomerAckDetailException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MCustomerAckDetailNotFoundException
	Inherits MCustomerAckDetailException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' Under VB's = operator Nothing equals "", so it falls back too.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MCustomerAckDetailCondition As String)
		MyBase.New("MCustomerAckDetail Not Found")
		m_Condition = MCustomerAckDetailCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MCustomerAckDetailOverflowException
	Inherits MCustomerAckDetailException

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
	Public Sub New(ByVal MCustomerAckDetailCondition As String)
		MyBase.New("MCustomerAckDetail Overflow")
		m_Condition = MCustomerAckDetailCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMCustomerAckDetailException
	Inherits MCustomerAckDetailException

#Region "Constructors"
	''' <summary>
	''' No argument and no stored condition, so the fixed message is the only detail carried.
	''' </summary>
	Public Sub New()
		MyBase.New("No Current MCustomerAckDetail")
	End Sub

#End Region
End Class
