' Defines exceptions for preferred supplier operations: a base that passes its message to
' PNetException, and subtypes for no current record, not found and overflow. The last two set a
' fixed message and save the condition text passed in, which callers read through FailedCondition
' or OverflowCondition.
Imports System.Exception
Imports System.String

#Region "PNetPreferedSupplier"

''' <summary>Exception thrown for various PNetPreferedSupplierClass operations.</summary>

<Serializable()> _
Public Class PNetPreferedSupplierException : Inherits PNetException
	Public Sub New(ByVal Message As String)
		MyBase.New(Message)
	End Sub
End Class

<Serializable()> _
Public Class NoCurrentPNetPreferedSupplierException : Inherits PNetPreferedSupplierException
	Public Sub New()
		MyBase.New("No Current PNetPreferedSupplier")
	End Sub
End Class

<Serializable()> _
Public Class PNetPreferedSupplierNotFoundException : Inherits PNetPreferedSupplierException
	Dim m_Condition As String
	Public ReadOnly Property FailedCondition() As String
		Get
			' Nothing compares equal to "" in VB, so either input makes the getter return the
			' placeholder.
			If m_Condition <> "" Then
				Return m_Condition
			Else
				Return "Condition not specified in the exception"
			End If
		End Get
	End Property
	Public Sub New(ByVal PNetPreferedSupplierCondition As String)
		' The condition is stored apart from Message and never appears in it.
		MyBase.New("PNetPreferedSupplier Not Found")
		m_Condition = PNetPreferedSupplierCondition
	End Sub
End Class

<Serializable()> _
Public Class PNetPreferedSupplierOverflowException : Inherits PNetPreferedSupplierException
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
	Public Sub New(ByVal PNetPreferedSupplierCondition As String)
		MyBase.New("PNetPreferedSupplier Overflow")
		m_Condition = PNetPreferedSupplierCondition
	End Sub
End Class

#End Region
