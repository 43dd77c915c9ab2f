' Sets up MonthEndBatch exceptions: a base class forwarding its message to DShopaidException, and
' not-found and overflow subclasses with fixed messages. Each subclass also stores the caller's
' condition string and returns it from a read-only property that falls back to a default text when
' the string is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MonthEndBatchException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MonthEndBatchNotFoundException
	Inherits MonthEndBatchException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' Under VB's = operator Nothing equals "", so a Nothing condition also gets the
			' fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MonthEndBatchCondition As String)
		MyBase.New("MonthEndBatch Not Found")
		m_Condition = MonthEndBatchCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MonthEndBatchOverflowException
	Inherits MonthEndBatchException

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
	''' The condition is kept as given and is not part of the base message.
	''' </summary>
	Public Sub New(ByVal MonthEndBatchCondition As String)
		MyBase.New("MonthEndBatch Overflow")
		m_Condition = MonthEndBatchCondition
	End Sub

#End Region

End Class
