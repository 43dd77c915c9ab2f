''' <summary>
''' Supplies the MPendingSupplierDCDetail exception hierarchy. A message-only base type sits under
''' DShopaidException, with three subclasses for a missing record, an overflow and the absence of a
''' current record. The two subclasses that take a condition keep it apart from their constant
''' Message, so handlers read it through FailedCondition or OverflowCondition.
''' </summary>
<Serializable()> _
Public Class MPendingSupplierDCDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MPendingSupplierDCDetailNotFoundException
    Inherits MPendingSupplierDCDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPendingSupplierDCDetailCondition As String)
        MyBase.New("MPendingSupplierDCDetail Not Found")
        m_Condition = MPendingSupplierDCDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class MPendingSupplierDCDetailOverflowException
    Inherits MPendingSupplierDCDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the stored text unchanged, such as "Qty > 10", and returns the placeholder
            ' sentence when the condition was empty or Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPendingSupplierDCDetailCondition As String)
        MyBase.New("MPendingSupplierDCDetail Overflow")
        m_Condition = MPendingSupplierDCDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMPendingSupplierDCDetailException
    Inherits MPendingSupplierDCDetailException
    Public Sub New()
        MyBase.New("No Current MPendingSupplierDCDetail")
    End Sub
End Class
