' Declares the order detail exception hierarchy: a base that forwards any message to PNetException
' and three subtypes with preset messages. The not-found and overflow subtypes also record a
' condition string at construction, kept in m_Condition and returned by a read-only property.
Imports System.Exception
Imports System.String

#Region "PNetOrderDetail"

''' <summary>Exception thrown for various PNetOrderDetailClass operations.</summary>

<Serializable()> _
Public Class PNetOrderDetailException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetOrderDetailException : Inherits PNetOrderDetailException
	Public Sub New()
		MyBase.New("No Current PNetOrderDetail")
	End Sub
End Class

<Serializable()> _
Public Class PNetOrderDetailNotFoundException : Inherits PNetOrderDetailException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' VB treats Nothing as equal to "", so an unset or empty condition returns the
			' placeholder sentence instead of Nothing.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetOrderDetailCondition As String)
		' Message is always the fixed phrase; the condition is reachable only through
		' FailedCondition.
		MyBase.New("PNetOrderDetail Not Found")
		m_Condition = PNetOrderDetailCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetOrderDetailOverflowException : Inherits PNetOrderDetailException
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
	Public Sub New(ByVal PNetOrderDetailCondition As String)
		MyBase.New("PNetOrderDetail Overflow")
		m_Condition = PNetOrderDetailCondition
	End Sub
End Class

#End Region
