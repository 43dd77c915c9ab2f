' Builds an exception hierarchy for ManufacturerTrans: a base class that forwards any message to
' DShopaidException, and three subclasses that each supply their own fixed message. Because all
' three inherit the base, one catch of ManufacturerTransException handles any of them. The
' not-found and overflow subclasses also store a condition string at construction and return it
' from a read-only property, which keeps it apart from the message.
Imports System.Exception
Imports Fennoren.DShopaidException

<Serializable()> _
Public Class ManufacturerTransException
	Inherits DShopaidException

#Region "Constructors"
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub

#End Region
End Class

<Serializable()> _
Public Class ManufacturerTransNotFoundException
	Inherits ManufacturerTransException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' Nothing compares equal to "" under VB's =, so Nothing or an empty condition yields
			' the fallback; a single space is returned as given.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	Public Sub New(ByVal ManufacturerTransCondition As String)
		MyBase.New("ManufacturerTrans Not Found")
		m_Condition = ManufacturerTransCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class ManufacturerTransOverflowException
	Inherits ManufacturerTransException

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
	Public Sub New(ByVal ManufacturerTransCondition As String)
		MyBase.New("ManufacturerTrans Overflow")
		m_Condition = ManufacturerTransCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentManufacturerTransException
	Inherits ManufacturerTransException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current ManufacturerTrans")
	End Sub

#End Region
End Class
