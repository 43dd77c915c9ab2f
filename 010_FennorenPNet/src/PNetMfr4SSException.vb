' Holds the exceptions for Mfr4SS operations, all deriving from one base that forwards its message
' to PNetException. The no-current case takes no argument. The not-found and overflow cases take a
' condition string, which never enters Message but is kept for the FailedCondition or
' OverflowCondition property.
Imports System.Exception
Imports System.String

#Region "PNetMfr4SS"

''' <summary>Exception thrown for various PNetMfr4SSClass operations.</summary>

<Serializable()> _
Public Class PNetMfr4SSException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetMfr4SSException : Inherits PNetMfr4SSException
	Public Sub New()
		MyBase.New("No Current PNetMfr4SS")
	End Sub
End Class

<Serializable()> _
Public Class PNetMfr4SSNotFoundException : Inherits PNetMfr4SSException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' Nothing and empty input both land in the Else branch, because VB's string comparison
			' treats Nothing as "".
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetMfr4SSCondition As String)
		MyBase.New("PNetMfr4SS Not Found")
		m_Condition = PNetMfr4SSCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetMfr4SSOverflowException : Inherits PNetMfr4SSException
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
	Public Sub New(ByVal PNetMfr4SSCondition As String)
		MyBase.New("PNetMfr4SS Overflow")
		m_Condition = PNetMfr4SSCondition
	End Sub
End Class

#End Region
