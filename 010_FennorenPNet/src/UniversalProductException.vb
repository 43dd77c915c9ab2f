' Provides the universal product exceptions under a base that passes its message to PNetException,
' so they can be caught together. The not-found and overflow subtypes set a fixed message and keep
' the condition separately, unlike the PopUpMes and ReportSetting families, which also put it into
' Message.
Imports System.Exception
Imports System.String

#Region "UniversalProduct"

''' <summary>Exception thrown for various UniversalProductClass operations.</summary>

<Serializable()> _
Public Class UniversalProductException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentUniversalProductException : Inherits UniversalProductException
	Public Sub New()
		MyBase.New("No Current UniversalProduct")
	End Sub
End Class

<Serializable()> _
Public Class UniversalProductNotFoundException : Inherits UniversalProductException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' VB treats Nothing as "", so either one returns the placeholder text instead of a
			' null.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal UniversalProductCondition As String)
		' Callers who need the condition must read FailedCondition, because Message stays
		' constant.
		MyBase.New("UniversalProduct Not Found")
		m_Condition = UniversalProductCondition
	End Sub
End Class

<Serializable()> _
Public Class UniversalProductOverflowException : Inherits UniversalProductException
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
	Public Sub New(ByVal UniversalProductCondition As String)
		MyBase.New("UniversalProduct Overflow")
		m_Condition = UniversalProductCondition
	End Sub
End Class

#End Region
