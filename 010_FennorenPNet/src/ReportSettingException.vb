' Declares the report setting exceptions: a base that forwards its message to PNetException, and
' subtypes for no current setting, not found and overflow. The not-found and overflow subtypes
' both store the condition and append it to their message, so Message alone is enough to see it in
' logs.
Imports System.Exception
Imports System.String

#Region "ReportSetting"

''' <summary>Exception thrown for various ReportSettingClass operations.</summary>

<Serializable()> _
Public Class ReportSettingException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentReportSettingException : Inherits ReportSettingException
	Public Sub New()
		MyBase.New("No Current ReportSetting")
	End Sub
End Class

<Serializable()> _
Public Class ReportSettingNotFoundException : Inherits ReportSettingException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' Nothing and "" are equal under VB string rules, so both return the placeholder.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal ReportSettingCondition As String)
		' For condition "Name = A", Message reads "ReportSetting Not Found : Name = A".
		MyBase.New("ReportSetting Not Found : " & ReportSettingCondition)
		m_Condition = ReportSettingCondition
	End Sub
End Class

<Serializable()> _
Public Class ReportSettingOverflowException : Inherits ReportSettingException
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
	Public Sub New(ByVal ReportSettingCondition As String)
		MyBase.New("ReportSetting Overflow : " & ReportSettingCondition)
		m_Condition = ReportSettingCondition
	End Sub
End Class

#End Region
