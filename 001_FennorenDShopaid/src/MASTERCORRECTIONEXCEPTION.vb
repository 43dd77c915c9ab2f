' Provides MasterCorrection exceptions: a base class that passes its message to DShopaidException,
' plus not-found, overflow and no-current subclasses that each use a fixed message. The not-found
' and overflow types also capture the caller's condition string. A read-only property returns that
' string, or a default text if it is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MasterCorrectionException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MasterCorrectionNotFoundException
	Inherits MasterCorrectionException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' Under VB's = operator Nothing equals "", so a Nothing condition also gets the
			' fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MasterCorrectionCondition As String)
		MyBase.New("MasterCorrection Not Found")
		m_Condition = MasterCorrectionCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MasterCorrectionOverflowException
	Inherits MasterCorrectionException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' The condition is stored exactly as given, including Nothing; the substitution happens only
	''' when OverflowCondition is read.
	''' </summary>
	Public Sub New(ByVal MasterCorrectionCondition As String)
		MyBase.New("MasterCorrection Overflow")
		m_Condition = MasterCorrectionCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMasterCorrectionException
	Inherits MasterCorrectionException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MasterCorrection")
	End Sub

#End Region
End Class
