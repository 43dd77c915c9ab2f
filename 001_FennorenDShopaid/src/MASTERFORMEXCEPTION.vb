' Declares a MasterForm exception base over DShopaidException and three subclasses with fixed
' messages. One catch of MasterFormException covers all of them. The not-found and overflow types
' also take a condition string and return it through a read-only property that substitutes a
' default text when it is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MasterFormException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MasterFormNotFoundException
	Inherits MasterFormException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' VB treats Nothing as "" here, so both Nothing and empty conditions return the
			' fallback.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MasterFormCondition As String)
		MyBase.New("MasterForm Not Found")
		m_Condition = MasterFormCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MasterFormOverflowException
	Inherits MasterFormException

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
	Public Sub New(ByVal MasterFormCondition As String)
		MyBase.New("MasterForm Overflow")
		m_Condition = MasterFormCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMasterFormException
	Inherits MasterFormException

#Region "Constructors"
	''' <summary>
	''' There is no condition to store, so only the fixed message identifies this case.
	''' </summary>
	Public Sub New()
		MyBase.New("No Current MasterForm")
	End Sub

#End Region
End Class
