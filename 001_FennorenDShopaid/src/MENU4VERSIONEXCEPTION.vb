' Sets up Menu4Version exceptions: a base that forwards its message to DShopaidException, and
' not-found, overflow and no-current subclasses, each with a fixed message. The not-found and
' overflow types keep the caller's condition string. Each exposes it through a read-only property
' that returns a default text when the string is empty or Nothing.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class Menu4VersionException
	Inherits DShopaidException

#Region "Constructors"
	''' <summary>
	''' Subclasses pass their fixed texts through here; any caller may also raise the base type with
	''' its own message.
	''' </summary>
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class Menu4VersionNotFoundException
	Inherits Menu4VersionException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal Menu4VersionCondition As String)
		MyBase.New("Menu4Version Not Found")
		m_Condition = Menu4VersionCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class Menu4VersionOverflowException
	Inherits Menu4VersionException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			' Nothing equals "" under VB's =, so it also yields the default.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal Menu4VersionCondition As String)
		MyBase.New("Menu4Version Overflow")
		m_Condition = Menu4VersionCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMenu4VersionException
	Inherits Menu4VersionException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current Menu4Version")
	End Sub

#End Region
End Class
