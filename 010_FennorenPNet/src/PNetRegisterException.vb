' Declares the register exception set: a base that forwards its message to PNetException, and
' subtypes for no current register, not found and overflow. The not-found and overflow types fix
' Message to a constant phrase and keep the condition argument in a private field for later
' reading.
Imports System.Exception
Imports System.String

#Region "PNetRegister"

''' <summary>Exception thrown for various PNetRegisterClass operations.</summary>

<Serializable()> _
Public Class PNetRegisterException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetRegisterException : Inherits PNetRegisterException
	Public Sub New()
		MyBase.New("No Current PNetRegister")
	End Sub
End Class

<Serializable()> _
Public Class PNetRegisterNotFoundException : Inherits PNetRegisterException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' VB's string equality treats Nothing as "", so both give the placeholder rather than
			' a null reference.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetRegisterCondition As String)
		MyBase.New("PNetRegister Not Found")
		m_Condition = PNetRegisterCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetRegisterOverflowException : Inherits PNetRegisterException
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
	Public Sub New(ByVal PNetRegisterCondition As String)
		' Same pattern as not-found: the condition goes to OverflowCondition, not to Message.
		MyBase.New("PNetRegister Overflow")
		m_Condition = PNetRegisterCondition
	End Sub
End Class

#End Region
