' Defines the PNetAdminUser exceptions, rooted in PNetAdminUserException, which forwards its
' message to PNetException. NoCurrent needs no arguments and uses fixed text. NotFound and
' Overflow take the condition that was searched, keep it in a private field, and return it from
' FailedCondition or OverflowCondition.
#Region " NoCurrentPNetAdminUserException "

<Serializable()> _
Public Class NoCurrentPNetAdminUserException
     Inherits PNetAdminUserException

    Public Sub New()
        MyBase.New("No Current PNetAdminUser")
    End Sub

End Class

#End Region

#Region " PNetAdminUserException "

<Serializable()> _
Public Class PNetAdminUserException
    Inherits PNetException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#End Region

#Region " PNetAdminUserNotFoundException "

<Serializable()> _
Public Class PNetAdminUserNotFoundException
     Inherits PNetAdminUserException

    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' An unset or empty condition, both equal to "" under Visual Basic string comparison,
            ' yields the placeholder sentence.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal PNetAdminUserCondition As String)
        ' The fixed message leaves the condition out; only the property returns it.
        MyBase.New("PNetAdminUser Not Found")
        m_Condition = PNetAdminUserCondition
    End Sub

End Class

#End Region

#Region " PNetAdminUserOverflowException "

<Serializable()> _
Public Class PNetAdminUserOverflowException
     Inherits PNetAdminUserException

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
    ''' Stored the same way as in NotFound and read through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal PNetAdminUserCondition As String)
        MyBase.New("PNetAdminUser Overflow")
        m_Condition = PNetAdminUserCondition
    End Sub

End Class

#End Region
