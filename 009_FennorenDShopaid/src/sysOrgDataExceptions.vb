' Exceptions for sysOrgData records. sysOrgDataException relays a caller's message to
' DShopaidException. The no-current, not-found and overflow subclasses each pass a fixed message.
' The not-found and overflow subclasses also hold the condition string from the throw site and
' return it through a read-only property, which falls back to a default text for a null or empty
' value.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentsysOrgDataException
     Inherits sysOrgDataException
    Public Sub New()
        MyBase.New("No Current sysOrgData")
    End Sub
    
End Class

''' <summary>
''' Catching this base type handles every sysOrgData variant in one place.
''' </summary>
<Serializable()> Public Class sysOrgDataException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class sysOrgDataNotFoundException
     Inherits sysOrgDataException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic's <> treats Nothing as "", so both cases reach the fallback branch.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal sysOrgDataCondition As String)
        MyBase.New("sysOrgData Not Found")
        m_Condition = sysOrgDataCondition
    End Sub
    
End Class

<Serializable()> Public Class sysOrgDataOverflowException
     Inherits sysOrgDataException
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
    ''' Message stays constant; only OverflowCondition tells one overflow throw from another.
    ''' </summary>
    Public Sub New(ByVal sysOrgDataCondition As String)
        MyBase.New("sysOrgData Overflow")
        m_Condition = sysOrgDataCondition
    End Sub
    
End Class
