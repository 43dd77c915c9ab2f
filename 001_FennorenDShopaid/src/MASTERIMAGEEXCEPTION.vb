' Defines MasterImage exceptions: a base that forwards its message to DShopaidException, and
' not-found, overflow and no-current subclasses that each pass a fixed text. The not-found and
' overflow types keep a condition string from their constructor. Each exposes it through a
' property that falls back to a default when the string is empty or Nothing.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MasterImageException
	Inherits DShopaidException

#Region "Constructors"
	''' <summary>
	''' Subclasses reach DShopaidException only through this constructor, each with its own fixed
	''' message.
	''' </summary>
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MasterImageNotFoundException
	Inherits MasterImageException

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
	Public Sub New(ByVal MasterImageCondition As String)
		MyBase.New("MasterImage Not Found")
		m_Condition = MasterImageCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MasterImageOverflowException
	Inherits MasterImageException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			' Nothing equals "" under VB's =, so it returns the fallback as well.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MasterImageCondition As String)
		MyBase.New("MasterImage Overflow")
		m_Condition = MasterImageCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMasterImageException
	Inherits MasterImageException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MasterImage")
	End Sub

#End Region
End Class
