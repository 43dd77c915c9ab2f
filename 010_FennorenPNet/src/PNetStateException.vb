' Defines the state exceptions: a base that forwards its message to PNetException, and subtypes
' for a missing current state, a failed lookup and an overflow. The lookup and overflow subtypes
' keep the condition text passed in and return it on request.
Imports System.Exception
Imports System.String

#Region "PNetState"

''' <summary>Exception thrown for various PNetStateClass operations.</summary>

<Serializable()> _
Public Class PNetStateException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetStateException : Inherits PNetStateException
	Public Sub New()
		MyBase.New("No Current PNetState")
	End Sub
End Class

<Serializable()> _
Public Class PNetStateNotFoundException : Inherits PNetStateException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' Nothing and "" both fail this test under VB string rules, which gives the
			' placeholder text.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetStateCondition As String)
		' Message is fixed; only FailedCondition carries the condition.
		MyBase.New("PNetState Not Found")
		m_Condition = PNetStateCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetStateOverflowException : Inherits PNetStateException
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
	Public Sub New(ByVal PNetStateCondition As String)
		MyBase.New("PNetState Overflow")
		m_Condition = PNetStateCondition
	End Sub
End Class

#End Region
