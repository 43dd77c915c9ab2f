' Holds the WProduct exceptions under a base type that forwards its message to PNetException. The
' no-current subtype uses a fixed message only. The not-found and overflow subtypes add a stored
' condition string, which is kept out of Message and returned by a read-only property.
Imports System.Exception
Imports System.String

#Region "PNetWProduct"

''' <summary>Exception thrown for various PNetWProductClass operations.</summary>

<Serializable()> _
Public Class PNetWProductException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetWProductException : Inherits PNetWProductException
	Public Sub New()
		MyBase.New("No Current PNetWProduct")
	End Sub
End Class

<Serializable()> _
Public Class PNetWProductNotFoundException : Inherits PNetWProductException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' VB treats Nothing as "", so a null condition and an empty one both fall through to
			' the placeholder.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetWProductCondition As String)
		MyBase.New("PNetWProduct Not Found")
		m_Condition = PNetWProductCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetWProductOverflowException : Inherits PNetWProductException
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
	Public Sub New(ByVal PNetWProductCondition As String)
		' As with not-found, the condition is stored but not placed in Message.
		MyBase.New("PNetWProduct Overflow")
		m_Condition = PNetWProductCondition
	End Sub
End Class

#End Region
