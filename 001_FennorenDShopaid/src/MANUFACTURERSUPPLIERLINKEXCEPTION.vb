' Defines three exceptions derived from ManufacturerSupplierLinkException, and each passes a fixed
' message to its base constructor. The not-found and overflow types also keep the condition text
' given by the caller and expose it through a read-only property. The no-current type carries
' nothing beyond its message.
Imports System.Exception
Imports Fennoren.DShopaidException


<Serializable()> _
Public Class ManufacturerSupplierLinkNotFoundException
	Inherits ManufacturerSupplierLinkException

	Dim m_Condition As String

#Region "Properties"

	Public ReadOnly Property FailedCondition() As String
		Get
			' VB's = operator treats Nothing as equal to "", so a condition of Nothing and an
			' empty condition both return the fallback text.
			If Not m_Condition = "" Then
				Return m_Condition
			End If
			Return "Condition not specified in the exception"

		End Get
	End Property

#End Region

#Region "Constructors"
	''' <summary>
	''' The condition never becomes part of the base message; callers can read it back only through
	''' FailedCondition.
	''' </summary>
	Public Sub New(ByVal ManufacturerSupplierLinkCondition As String)
		MyBase.New("ManufacturerSupplierLink Not Found")
		m_Condition = ManufacturerSupplierLinkCondition
	End Sub

#End Region

End Class


<Serializable()> _
Public Class ManufacturerSupplierLinkOverflowException
	Inherits ManufacturerSupplierLinkException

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
	Public Sub New(ByVal ManufacturerSupplierLinkCondition As String)
		MyBase.New("ManufacturerSupplierLink Overflow")
		m_Condition = ManufacturerSupplierLinkCondition
	End Sub

#End Region

End Class

<Serializable()> _
Public Class NoCurrentManufacturerSupplierLinkException
	Inherits ManufacturerSupplierLinkException

#Region "Constructors"
	Public Sub New()
		MyBase.New("No Current ManufacturerSupplierLink")
	End Sub

#End Region
End Class
