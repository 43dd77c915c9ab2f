' Groups the exceptions raised for manufacturerwise stock-and-sale operations under one base type
' that hands its message straight to PNetException, so a single catch of the base covers both
' subtypes. The not-found and overflow subtypes set their own fixed message and keep the caller's
' condition text in a private field, which a read-only property returns.
Imports System.Exception
Imports System.String


#Region "PNetManufacturerwiseStockAndSaleException"

''' <summary>Exception thrown for various PNetManufacturerwiseStockAndSaleClass operations.</summary>

<Serializable()> _
Public Class PNetManufacturerwiseStockAndSaleException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class PNetManufacturerwiseStockAndSaleNotFoundException : Inherits PNetManufacturerwiseStockAndSaleException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' VB compares Nothing equal to "", so a null condition and an empty one both return
			' the placeholder text.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetManufacturerwiseStockAndSaleCondition As String)
		MyBase.New("PNetManufacturerwiseStockAndSale Not Found")
		m_Condition = PNetManufacturerwiseStockAndSaleCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetManufacturerwiseStockAndSaleOverflowException : Inherits PNetManufacturerwiseStockAndSaleException
	Dim m_Condition As String
	Public ReadOnly Property OverflowCondition() As String
		Get
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetManufacturerwiseStockAndSaleCondition As String)
		MyBase.New("PNetManufacturerwiseStockAndSale Overflow")
		m_Condition = PNetManufacturerwiseStockAndSaleCondition
	End Sub
End Class

#End Region
