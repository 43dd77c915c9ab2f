' Provides the exceptions for temporary register operations, all deriving from one base that hands
' its message to PNetException so callers can catch them together. The no-current type takes no
' argument. The not-found and overflow types take a condition, store it and expose it read-only
' without adding it to Message.
Imports System.Exception
Imports System.String

#Region "PNetRegisterTemp"

''' <summary>Exception thrown for various PNetRegisterTempClass operations.</summary>

<Serializable()> _
Public Class PNetRegisterTempException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetRegisterTempException : Inherits PNetRegisterTempException
	Public Sub New()
		MyBase.New("No Current PNetRegisterTemp")
	End Sub
End Class

<Serializable()> _
Public Class PNetRegisterTempNotFoundException : Inherits PNetRegisterTempException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' Because VB compares Nothing equal to "", a missing or empty condition yields the
			' placeholder text.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetRegisterTempCondition As String)
		MyBase.New("PNetRegisterTemp Not Found")
		m_Condition = PNetRegisterTempCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetRegisterTempOverflowException : Inherits PNetRegisterTempException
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
	Public Sub New(ByVal PNetRegisterTempCondition As String)
		' Message stays a fixed phrase whatever condition is passed.
		MyBase.New("PNetRegisterTemp Overflow")
		m_Condition = PNetRegisterTempCondition
	End Sub
End Class

#End Region
