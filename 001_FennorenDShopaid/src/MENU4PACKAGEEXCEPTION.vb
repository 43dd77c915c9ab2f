' Declares Menu4Package exceptions rooted in a base that passes its message to DShopaidException.
' Each of the three subclasses supplies a fixed message, and catching Menu4PackageException
' handles any of them. The not-found and overflow types also hold a condition string, read through
' a property that substitutes a default text for empty input.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class Menu4PackageException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class Menu4PackageNotFoundException
	Inherits Menu4PackageException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' VB's = operator treats Nothing as "", so both Nothing and empty conditions return
			' the fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal Menu4PackageCondition As String)
		MyBase.New("Menu4Package Not Found")
		m_Condition = Menu4PackageCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class Menu4PackageOverflowException
	Inherits Menu4PackageException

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
	Public Sub New(ByVal Menu4PackageCondition As String)
		MyBase.New("Menu4Package Overflow")
		m_Condition = Menu4PackageCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMenu4PackageException
	Inherits Menu4PackageException

#Region "Constructors"
	''' <summary>
	''' It stores no condition, so only its type and fixed message mark this case.
	''' </summary>
	Public Sub New()
		MyBase.New("No Current Menu4Package")
	End Sub

#End Region
End Class
