' Exceptions for sysOrg records. sysOrgException relays a message to DShopaidException. The
' no-current, not-found and overflow subclasses each set a constant message. The not-found and
' overflow types also store the caller's condition and return it through a read-only property,
' which gives a default sentence when the stored value is empty or null.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentsysOrgException
     Inherits sysOrgException
    Public Sub New()
        MyBase.New("No Current sysOrg")
    End Sub
    
End Class

''' <summary>
''' Catching sysOrgException covers all three sysOrg variants.
''' </summary>
<Serializable()> Public Class sysOrgException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class sysOrgNotFoundException
     Inherits sysOrgException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic treats Nothing as "", so a null condition also yields the fallback.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal sysOrgCondition As String)
        MyBase.New("sysOrg Not Found")
        m_Condition = sysOrgCondition
    End Sub
    
End Class

<Serializable()> Public Class sysOrgOverflowException
     Inherits sysOrgException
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
    ''' Message never changes; only m_Condition carries the per-throw detail.
    ''' </summary>
    Public Sub New(ByVal sysOrgCondition As String)
        MyBase.New("sysOrg Overflow")
        m_Condition = sysOrgCondition
    End Sub
    
End Class
