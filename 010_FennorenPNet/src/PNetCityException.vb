' Sets out the PNetCity exception family below PNetException: a base that forwards a message, a
' parameterless NoCurrent type, and NotFound and Overflow types. The last two store the condition
' separately from their fixed messages and expose it read-only.
#Region " NoCurrentPNetCityException "

<Serializable()> _
Public Class NoCurrentPNetCityException
     Inherits PNetCityException

    Public Sub New()
        MyBase.New("No Current PNetCity")
    End Sub

End Class

#End Region

#Region " PNetCityException "

<Serializable()> _
Public Class PNetCityException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " PNetCityNotFoundException "

<Serializable()> _
Public Class PNetCityNotFoundException
     Inherits PNetCityException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" compare equal in Visual Basic, so either produces the placeholder
            ' text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal PNetCityCondition As String)
        ' Only the property carries the condition; the message is the same for every instance.
        MyBase.New("PNetCity Not Found")
        m_Condition = PNetCityCondition
    End Sub

End Class

#End Region

#Region " PNetCityOverflowException "

<Serializable()> _
Public Class PNetCityOverflowException
     Inherits PNetCityException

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
    ''' Stores the condition as NotFound does and returns it through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal PNetCityCondition As String)
        MyBase.New("PNetCity Overflow")
        m_Condition = PNetCityCondition
    End Sub

End Class

#End Region
