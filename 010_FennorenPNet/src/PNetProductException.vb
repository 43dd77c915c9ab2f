' Gathers the product exceptions under one base type that forwards its message to PNetException.
' Its no-current subtype carries only a fixed message. The not-found and overflow subtypes also
' hold the condition string passed to their constructors and return it through a read-only
' property.
Imports System.Exception
Imports System.String

#Region "PNetProduct"

''' <summary>Exception thrown for various PNetProductClass operations.</summary>

<Serializable()> _
Public Class PNetProductException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetProductException : Inherits PNetProductException
	Public Sub New()
		MyBase.New("No Current PNetProduct")
	End Sub
End Class

<Serializable()> _
Public Class PNetProductNotFoundException : Inherits PNetProductException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' An empty condition and a Nothing condition fail this check alike, because VB
			' compares Nothing as "".
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetProductCondition As String)
		MyBase.New("PNetProduct Not Found")
		m_Condition = PNetProductCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetProductOverflowException : Inherits PNetProductException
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
	Public Sub New(ByVal PNetProductCondition As String)
		' Message does not include the condition.
		MyBase.New("PNetProduct Overflow")
		m_Condition = PNetProductCondition
	End Sub
End Class

#End Region
