' Declares the PNetDistrict exceptions, all catchable as PNetDistrictException, which forwards its
' message to PNetException. NoCurrent supplies fixed text. NotFound and Overflow keep the
' condition they were given in a private field and hand it back from a read-only property.
#Region " NoCurrentPNetDistrictException "

<Serializable()> _
Public Class NoCurrentPNetDistrictException
     Inherits PNetDistrictException

    Public Sub New()
        MyBase.New("No Current PNetDistrict")
    End Sub

End Class

#End Region

#Region " PNetDistrictException "

<Serializable()> _
Public Class PNetDistrictException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " PNetDistrictNotFoundException "

<Serializable()> _
Public Class PNetDistrictNotFoundException
     Inherits PNetDistrictException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the placeholder when the condition is Nothing or empty, the two being equal
            ' under Visual Basic comparison.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal PNetDistrictCondition As String)
        ' The fixed message does not contain the condition; FailedCondition does.
        MyBase.New("PNetDistrict Not Found")
        m_Condition = PNetDistrictCondition
    End Sub

End Class

#End Region

#Region " PNetDistrictOverflowException "

<Serializable()> _
Public Class PNetDistrictOverflowException
     Inherits PNetDistrictException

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
    ''' Same handling as NotFound, exposed through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal PNetDistrictCondition As String)
        MyBase.New("PNetDistrict Overflow")
        m_Condition = PNetDistrictCondition
    End Sub

End Class

#End Region
