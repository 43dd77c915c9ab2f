''' <summary>
''' Declares the not-found, overflow and no-current errors for Menu4Version, each derived from
''' Menu4VersionException. The first two pass a constant message to the base class and keep the
''' caller's condition separately, returning it through FailedCondition or OverflowCondition. The
''' third carries only its message.
''' </summary>
<Serializable()> Public Class Menu4VersionNotFoundException
    Inherits Menu4VersionException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing compares equal to "" in VB, so null and empty conditions both return the
            ' fallback text.
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property
    Public Sub New(ByVal Menu4VersionCondition As String)
        MyBase.New("Menu4Version Not Found")
        m_Condition = Menu4VersionCondition
    End Sub
End Class


<Serializable()> Public Class Menu4VersionOverflowException
    Inherits Menu4VersionException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, _
                    "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Menu4VersionCondition As String)

        MyBase.New("Menu4Version Overflow")

        m_Condition = Menu4VersionCondition

    End Sub
End Class

<Serializable()> Public Class NoCurrentMenu4VersionException
    Inherits Menu4VersionException

    Public Sub New()

        MyBase.New("No Current Menu4Version")

    End Sub

End Class
