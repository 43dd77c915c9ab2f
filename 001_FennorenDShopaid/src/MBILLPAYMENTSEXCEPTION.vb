' Defines MBillPayments exceptions: a base class that forwards its message to DShopaidException,
' plus not-found, overflow and no-current subclasses, each with a fixed message. The not-found and
' overflow types also take the caller's condition string. Each returns it from a read-only
' property that falls back to a default text for empty input.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MBillPaymentsException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MBillPaymentsNotFoundException
	Inherits MBillPaymentsException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' VB's = treats Nothing as "", so a Nothing condition also returns the fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MBillPaymentsCondition As String)
		MyBase.New("MBillPayments Not Found")
		m_Condition = MBillPaymentsCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MBillPaymentsOverflowException
	Inherits MBillPaymentsException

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
	''' The condition is stored as given and is not added to the base message.
	''' </summary>
	Public Sub New(ByVal MBillPaymentsCondition As String)
		MyBase.New("MBillPayments Overflow")
		m_Condition = MBillPaymentsCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMBillPaymentsException
	Inherits MBillPaymentsException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MBillPayments")
	End Sub

#End Region
End Class
