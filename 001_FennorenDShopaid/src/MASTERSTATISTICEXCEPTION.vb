' Sets up MasterStatistic exceptions rooted in a base that hands its message to DShopaidException.
' Three subclasses pass fixed messages, so one catch of MasterStatisticException covers any of
' them. The not-found and overflow types also keep a condition string, read back through a
' property that substitutes a default when the string is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MasterStatisticException
	Inherits DShopaidException

#Region "Constructors"
	''' <summary>
	''' The subclasses pass their fixed texts through here; being public, it also accepts any other
	''' message.
	''' </summary>
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MasterStatisticNotFoundException
	Inherits MasterStatisticException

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
	Public Sub New(ByVal MasterStatisticCondition As String)
		MyBase.New("MasterStatistic Not Found")
		m_Condition = MasterStatisticCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MasterStatisticOverflowException
	Inherits MasterStatisticException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property OverflowCondition() As String
		Get
			' Nothing compares equal to "" in VB, so either returns the default text.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MasterStatisticCondition As String)
		MyBase.New("MasterStatistic Overflow")
		m_Condition = MasterStatisticCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMasterStatisticException
	Inherits MasterStatisticException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MasterStatistic")
	End Sub

#End Region
End Class
