' Declares the wish list product exceptions: one base that passes its message to PNetException,
' and three subtypes for no current item, not found and overflow. Only the not-found and overflow
' subtypes take an argument; they set a fixed message and save the condition for the
' FailedCondition or OverflowCondition property.
Imports System.Exception
Imports System.String

#Region "PNetWishListProduct"

''' <summary>Exception thrown for various PNetWishListProductClass operations.</summary>

<Serializable()> _
Public Class PNetWishListProductException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetWishListProductException : Inherits PNetWishListProductException
	Public Sub New()
		MyBase.New("No Current PNetWishListProduct")
	End Sub
End Class

<Serializable()> _
Public Class PNetWishListProductNotFoundException : Inherits PNetWishListProductException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' Since VB compares Nothing equal to "", either one yields the placeholder sentence
			' rather than Nothing.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetWishListProductCondition As String)
		' The condition is kept apart from Message.
		MyBase.New("PNetWishListProduct Not Found")
		m_Condition = PNetWishListProductCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetWishListProductOverflowException : Inherits PNetWishListProductException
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
	Public Sub New(ByVal PNetWishListProductCondition As String)
		MyBase.New("PNetWishListProduct Overflow")
		m_Condition = PNetWishListProductCondition
	End Sub
End Class

#End Region
