' Defines the PNetManufacturer exception family beneath PNetException. PNetManufacturerException
' carries a caller-supplied message, and NoCurrent passes a fixed one. NotFound and Overflow keep
' the condition that was searched in a private field and return it through a read-only property,
' leaving their messages unchanged.
#Region " NoCurrentPNetManufacturerException "

<Serializable()> _
Public Class NoCurrentPNetManufacturerException
     Inherits PNetManufacturerException

    Public Sub New()
        MyBase.New("No Current PNetManufacturer")
    End Sub

End Class

#End Region

#Region " PNetManufacturerException "

<Serializable()> _
Public Class PNetManufacturerException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " PNetManufacturerNotFoundException "

<Serializable()> _
Public Class PNetManufacturerNotFoundException
     Inherits PNetManufacturerException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" are equal in Visual Basic string comparison, so either makes the
            ' property return the placeholder sentence.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal PNetManufacturerCondition As String)
        ' The message is fixed and omits the condition, which only FailedCondition returns.
        MyBase.New("PNetManufacturer Not Found")
        m_Condition = PNetManufacturerCondition
    End Sub

End Class

#End Region

#Region " PNetManufacturerOverflowException "

<Serializable()> _
Public Class PNetManufacturerOverflowException
     Inherits PNetManufacturerException

    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the condition as NotFound does, exposed through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal PNetManufacturerCondition As String)
        MyBase.New("PNetManufacturer Overflow")
        m_Condition = PNetManufacturerCondition
    End Sub

End Class

#End Region
