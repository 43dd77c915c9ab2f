' Provides the ModifierActionTypeMaster exception family: a base that forwards its message to
' DShopaidException, and not-found, overflow and no-current subclasses, each with a fixed message.
' One catch of ModifierActionTypeMasterException covers any of the three. The not-found and
' overflow types also keep the caller's condition string, separate from the message. They return
' it through a read-only property that substitutes a default when it is empty.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class ModifierActionTypeMasterException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class ModifierActionTypeMasterNotFoundException
	Inherits ModifierActionTypeMasterException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' Nothing equals "" under VB's =, so a Nothing condition also reaches the fallback; a
			' string of spaces is returned unchanged.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal ModifierActionTypeMasterCondition As String)
		MyBase.New("ModifierActionTypeMaster Not Found")
		m_Condition = ModifierActionTypeMasterCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class ModifierActionTypeMasterOverflowException
	Inherits ModifierActionTypeMasterException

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
	''' The condition is stored exactly as passed; empty or Nothing values are replaced only when
	''' OverflowCondition is read.
	''' </summary>
	Public Sub New(ByVal ModifierActionTypeMasterCondition As String)
		MyBase.New("ModifierActionTypeMaster Overflow")
		m_Condition = ModifierActionTypeMasterCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentModifierActionTypeMasterException
	Inherits ModifierActionTypeMasterException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current ModifierActionTypeMaster")
	End Sub

#End Region
End Class
