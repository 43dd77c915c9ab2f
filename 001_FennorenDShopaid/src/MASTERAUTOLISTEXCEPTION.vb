' Declares MasterAutolist exceptions rooted in a base that forwards its message to
' DShopaidException. Three subclasses each pass a fixed message, so catching
' MasterAutolistException handles any of them. The not-found and overflow types add a condition
' string that is set once in the constructor and read through a property with a default for empty
' input.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MasterAutolistException
	Inherits DShopaidException

#Region "Constructors"
	''' <summary>
	''' Any message given here goes straight to DShopaidException; the subclasses use it only for
	''' their fixed texts.
	''' </summary>
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MasterAutolistNotFoundException
	Inherits MasterAutolistException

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
	Public Sub New(ByVal MasterAutolistCondition As String)
		MyBase.New("MasterAutolist Not Found")
		m_Condition = MasterAutolistCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MasterAutolistOverflowException
	Inherits MasterAutolistException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			' Nothing and "" both compare equal to "" in VB, so either returns the default text.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MasterAutolistCondition As String)
		MyBase.New("MasterAutolist Overflow")
		m_Condition = MasterAutolistCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMasterAutolistException
	Inherits MasterAutolistException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MasterAutolist")
	End Sub

#End Region
End Class
