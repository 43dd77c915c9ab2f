' Defines the member exception family: a base type that passes its message to PNetException, a
' no-current-member case with a fixed message, and not-found and overflow cases that also keep the
' condition text given at construction. Callers can catch the base type to handle all three at
' once.
Imports System.Exception
Imports System.String

#Region "PNetMember"

''' <summary>Exception thrown for various PNetMemberClass operations.</summary>

<Serializable()> _
Public Class PNetMemberException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetMemberException : Inherits PNetMemberException
	Public Sub New()
		MyBase.New("No Current PNetMember")
	End Sub
End Class

<Serializable()> _
Public Class PNetMemberNotFoundException : Inherits PNetMemberException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' A condition of Nothing or "" counts as unspecified here, since VB treats both as
			' equal to the empty string.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetMemberCondition As String)
		MyBase.New("PNetMember Not Found")
		m_Condition = PNetMemberCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetMemberOverflowException : Inherits PNetMemberException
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
	Public Sub New(ByVal PNetMemberCondition As String)
		MyBase.New("PNetMember Overflow")
		m_Condition = PNetMemberCondition
	End Sub
End Class

#End Region
