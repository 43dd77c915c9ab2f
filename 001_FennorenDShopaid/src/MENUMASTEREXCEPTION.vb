' Builds the MenuMaster exception family: a base class that hands its message to
' DShopaidException, and three subclasses, each with a fixed message. One catch of
' MenuMasterException covers all of them. The not-found and overflow subclasses also store a
' condition string and return it from a read-only property with a default for empty values.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MenuMasterException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MenuMasterNotFoundException
	Inherits MenuMasterException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' VB's = treats Nothing as "", so a Nothing condition falls back as well.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MenuMasterCondition As String)
		MyBase.New("MenuMaster Not Found")
		m_Condition = MenuMasterCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MenuMasterOverflowException
	Inherits MenuMasterException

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
	''' The argument is stored as given and does not appear in the base message.
	''' </summary>
	Public Sub New(ByVal MenuMasterCondition As String)
		MyBase.New("MenuMaster Overflow")
		m_Condition = MenuMasterCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMenuMasterException
	Inherits MenuMasterException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MenuMaster")
	End Sub

#End Region
End Class
