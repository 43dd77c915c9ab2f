' Supplies the exceptions for non-member order header operations under a shared base that passes
' its message to PNetException. Three subtypes cover a missing current record, a failed lookup and
' an overflow. The last two store the condition text they were given and expose it read-only,
' while their Message stays a fixed phrase.
Imports System.Exception
Imports System.String

#Region "PNetNonMembersOrderHeader"

''' <summary>Exception thrown for various PNetNonMembersOrderHeaderClass operations.</summary>

<Serializable()> _
Public Class PNetNonMembersOrderHeaderException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetNonMembersOrderHeaderException : Inherits PNetNonMembersOrderHeaderException
	Public Sub New()
		MyBase.New("No Current PNetNonMembersOrderHeader")
	End Sub
End Class

<Serializable()> _
Public Class PNetNonMembersOrderHeaderNotFoundException : Inherits PNetNonMembersOrderHeaderException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' Under VB comparison rules a Nothing condition equals "", so both give the
			' placeholder rather than a null.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetNonMembersOrderHeaderCondition As String)
		' The condition is not part of the message, so logs that print only Message omit it.
		MyBase.New("PNetNonMembersOrderHeader Not Found")
		m_Condition = PNetNonMembersOrderHeaderCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetNonMembersOrderHeaderOverflowException : Inherits PNetNonMembersOrderHeaderException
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
	Public Sub New(ByVal PNetNonMembersOrderHeaderCondition As String)
		MyBase.New("PNetNonMembersOrderHeader Overflow")
		m_Condition = PNetNonMembersOrderHeaderCondition
	End Sub
End Class

#End Region
