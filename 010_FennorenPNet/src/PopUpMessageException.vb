' Supplies the PopUpMessage exceptions, all deriving from a base type that hands its message to
' PNetException. The not-found and overflow subtypes both store their condition and join it onto
' Message after " : ", so the condition can be read both from Message and from the dedicated
' property.
Imports System.Exception
Imports System.String

#Region "PopUpMessage"

''' <summary>Exception thrown for various PopUpMessageClass operations.</summary>

<Serializable()> _
Public Class PopUpMessageException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPopUpMessageException : Inherits PopUpMessageException
	Public Sub New()
		MyBase.New("No Current PopUpMessage")
	End Sub
End Class

<Serializable()> _
Public Class PopUpMessageNotFoundException : Inherits PopUpMessageException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' VB compares Nothing as "", so a null or empty condition returns the placeholder
			' here.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PopUpMessageCondition As String)
		MyBase.New("PopUpMessage Not Found : " & PopUpMessageCondition)
		m_Condition = PopUpMessageCondition
	End Sub
End Class

<Serializable()> _
Public Class PopUpMessageOverflowException : Inherits PopUpMessageException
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
	Public Sub New(ByVal PopUpMessageCondition As String)
		' For condition "Code = X", Message reads "PopUpMessage Overflow : Code = X".
		MyBase.New("PopUpMessage Overflow : " & PopUpMessageCondition)
		m_Condition = PopUpMessageCondition
	End Sub
End Class

#End Region
