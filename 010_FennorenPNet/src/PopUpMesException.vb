' Defines the PopUpMes exceptions under a base that forwards its message to PNetException. Unlike
' most sibling families here, its not-found and overflow subtypes append the condition to Message
' as well as storing it, so the text shows up wherever Message is printed.
Imports System.Exception
Imports System.String

#Region "PopUpMes"

''' <summary>Exception thrown for various PopUpMesClass operations.</summary>

<Serializable()> _
Public Class PopUpMesException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPopUpMesException : Inherits PopUpMesException
	Public Sub New()
		MyBase.New("No Current PopUpMes")
	End Sub
End Class

<Serializable()> _
Public Class PopUpMesNotFoundException : Inherits PopUpMesException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PopUpMesCondition As String)
		' With condition "Id = 7", Message becomes "PopUpMes Not Found : Id = 7". An empty
		' condition leaves a trailing " : ", while FailedCondition returns the placeholder.
		MyBase.New("PopUpMes Not Found : " & PopUpMesCondition)
		m_Condition = PopUpMesCondition
	End Sub
End Class

<Serializable()> _
Public Class PopUpMesOverflowException : Inherits PopUpMesException
	Dim m_Condition As String
	Public ReadOnly Property OverflowCondition() As String
		Get
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PopUpMesCondition As String)
		MyBase.New("PopUpMes Overflow : " & PopUpMesCondition)
		m_Condition = PopUpMesCondition
	End Sub
End Class

#End Region
