' Exceptions for SupplierAckDetail records. SupplierAckDetailException forwards a message to
' DShopaidException. Three subclasses each set a fixed message: no current record, not found, and
' overflow. The not-found and overflow subclasses also capture the caller's condition and return
' it through FailedCondition or OverflowCondition, with a standard text when the stored value is
' null or empty.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierAckDetailException
     Inherits SupplierAckDetailException
    Public Sub New()
        MyBase.New("No Current SupplierAckDetail")
    End Sub
    
End Class

''' <summary>
''' The message is passed through untouched, so subclasses control the wording a handler sees.
''' </summary>
<Serializable()> Public Class SupplierAckDetailException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierAckDetailNotFoundException
     Inherits SupplierAckDetailException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A null condition counts as "" in this Visual Basic comparison and gets the fallback
            ' text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal SupplierAckDetailCondition As String)
        MyBase.New("SupplierAckDetail Not Found")
        m_Condition = SupplierAckDetailCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierAckDetailOverflowException
     Inherits SupplierAckDetailException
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
    ''' Only m_Condition varies between overflow throws; the message never changes.
    ''' </summary>
    Public Sub New(ByVal SupplierAckDetailCondition As String)
        MyBase.New("SupplierAckDetail Overflow")
        m_Condition = SupplierAckDetailCondition
    End Sub
    
End Class
