' Exceptions for Supplier records. SupplierException forwards a message to DShopaidException. The
' no-current, not-found and overflow subclasses fix their messages. The not-found and overflow
' subclasses also keep the condition string from the throw site and return it through a read-only
' property, which falls back to a default text when the condition is empty or null.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierException
     Inherits SupplierException
    Public Sub New()
        MyBase.New("No Current Supplier")
    End Sub
    
End Class

''' <summary>
''' Catching SupplierException covers all three Supplier variants.
''' </summary>
<Serializable()> Public Class SupplierException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierNotFoundException
     Inherits SupplierException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing compares equal to "" in Visual Basic, so a null condition returns the
            ' fallback too.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Message is always "Supplier Not Found"; the lookup detail sits only in m_Condition.
    ''' </summary>
    Public Sub New(ByVal SupplierCondition As String)
        MyBase.New("Supplier Not Found")
        m_Condition = SupplierCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierOverflowException
     Inherits SupplierException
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
    
    Public Sub New(ByVal SupplierCondition As String)
        MyBase.New("Supplier Overflow")
        m_Condition = SupplierCondition
    End Sub
    
End Class
