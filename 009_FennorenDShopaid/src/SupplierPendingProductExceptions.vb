' Exceptions for SupplierPendingProduct records. SupplierPendingProductException passes its
' message up to DShopaidException. Three subclasses each supply a constant message: no current
' record, not found, and overflow. The not-found and overflow subclasses store the caller's
' condition in a private field, returned by a read-only property, or a standard sentence when the
' field is null or empty.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierPendingProductException
     Inherits SupplierPendingProductException
    Public Sub New()
        MyBase.New("No Current SupplierPendingProduct")
    End Sub
    
End Class

''' <summary>
''' The text given here becomes Message unchanged. Subclasses use it to fix their wording.
''' </summary>
<Serializable()> Public Class SupplierPendingProductException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierPendingProductNotFoundException
     Inherits SupplierPendingProductException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Both Nothing and "" fail this check in Visual Basic, so either returns the fallback
            ' string.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal SupplierPendingProductCondition As String)
        MyBase.New("SupplierPendingProduct Not Found")
        m_Condition = SupplierPendingProductCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierPendingProductOverflowException
     Inherits SupplierPendingProductException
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
    ''' Message stays constant; a handler distinguishing overflows must read OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal SupplierPendingProductCondition As String)
        MyBase.New("SupplierPendingProduct Overflow")
        m_Condition = SupplierPendingProductCondition
    End Sub
    
End Class
