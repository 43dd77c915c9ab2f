' Builds the MasterImageSetting exception family: a base class that passes its message to
' DShopaidException, and three subclasses, each with a fixed message. Catching
' MasterImageSettingException handles all three. The not-found and overflow subclasses also store
' a condition string set in the constructor. A read-only property returns it, or a default text
' when it is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class MasterImageSettingException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class MasterImageSettingNotFoundException
	Inherits MasterImageSettingException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' VB's = operator counts Nothing as equal to "", so a Nothing condition takes this
			' fallback too.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal MasterImageSettingCondition As String)
		MyBase.New("MasterImageSetting Not Found")
		m_Condition = MasterImageSettingCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class MasterImageSettingOverflowException
	Inherits MasterImageSettingException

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
	''' The argument is kept verbatim; only the getter replaces an empty or Nothing value with the
	''' default text.
	''' </summary>
	Public Sub New(ByVal MasterImageSettingCondition As String)
		MyBase.New("MasterImageSetting Overflow")
		m_Condition = MasterImageSettingCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentMasterImageSettingException
	Inherits MasterImageSettingException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current MasterImageSetting")
	End Sub

#End Region
End Class
