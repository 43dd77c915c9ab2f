' Provides the order header exceptions, each deriving from a base type that hands its message to
' PNetException, so one catch handles the whole set. The no-current subtype takes no argument. The
' not-found and overflow subtypes take a condition string and keep it outside Message.
Imports System.Exception
Imports System.String

#Region "PNetOrderHeader"

''' <summary>Exception thrown for various PNetOrderHeaderClass operations.</summary>

<Serializable()> _
Public Class PNetOrderHeaderException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetOrderHeaderException : Inherits PNetOrderHeaderException
	Public Sub New()
		MyBase.New("No Current PNetOrderHeader")
	End Sub
End Class

<Serializable()> _
Public Class PNetOrderHeaderNotFoundException : Inherits PNetOrderHeaderException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' Both Nothing and "" fail this test in VB, so the getter returns the placeholder text
			' for either.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetOrderHeaderCondition As String)
		MyBase.New("PNetOrderHeader Not Found")
		m_Condition = PNetOrderHeaderCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetOrderHeaderOverflowException : Inherits PNetOrderHeaderException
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
	Public Sub New(ByVal PNetOrderHeaderCondition As String)
		' Overflow mirrors not-found: the message is fixed and the condition is stored for
		' OverflowCondition.
		MyBase.New("PNetOrderHeader Overflow")
		m_Condition = PNetOrderHeaderCondition
	End Sub
End Class

#End Region
