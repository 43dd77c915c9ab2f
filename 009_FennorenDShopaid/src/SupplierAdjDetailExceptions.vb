' Exceptions for SupplierAdjDetail records. SupplierAdjDetailException carries a caller-chosen
' message up to DShopaidException. Three subclasses each set a constant message: no current
' record, not found, and overflow. The not-found and overflow subclasses also store a condition
' string, returned read-only with a standard sentence in its place when it is empty or null.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierAdjDetailException
     Inherits SupplierAdjDetailException
    Public Sub New()
        MyBase.New("No Current SupplierAdjDetail")
    End Sub
    
End Class

''' <summary>
''' Subclasses rely on this constructor to set their fixed wording as Message.
''' </summary>
<Serializable()> Public Class SupplierAdjDetailException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierAdjDetailNotFoundException
     Inherits SupplierAdjDetailException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' In Visual Basic a null string compares equal to "", so both cases return the default
            ' text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal SupplierAdjDetailCondition As String)
        MyBase.New("SupplierAdjDetail Not Found")
        m_Condition = SupplierAdjDetailCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierAdjDetailOverflowException
     Inherits SupplierAdjDetailException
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
    ''' Message never varies; the per-throw detail goes only into m_Condition.
    ''' </summary>
    Public Sub New(ByVal SupplierAdjDetailCondition As String)
        MyBase.New("SupplierAdjDetail Overflow")
        m_Condition = SupplierAdjDetailCondition
    End Sub
    
End Class
