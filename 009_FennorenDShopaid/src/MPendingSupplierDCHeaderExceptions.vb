''' <summary>
''' Groups the exceptions raised for MPendingSupplierDCHeader data under one base class, itself a
''' DShopaidException, so a single Catch clause covers every case. Each subclass fixes its own
''' Message. The not-found and overflow variants also store the condition passed to their
''' constructor so it can be inspected later.
''' </summary>
<Serializable()> _
Public Class MPendingSupplierDCHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MPendingSupplierDCHeaderNotFoundException
    Inherits MPendingSupplierDCHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The comparison with "" is true only for a non-empty string. Nothing compares equal
            ' to "" in VB, so both Nothing and "" fall back to the default wording.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPendingSupplierDCHeaderCondition As String)
        MyBase.New("MPendingSupplierDCHeader Not Found")
        m_Condition = MPendingSupplierDCHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class MPendingSupplierDCHeaderOverflowException
    Inherits MPendingSupplierDCHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MPendingSupplierDCHeaderCondition As String)
        MyBase.New("MPendingSupplierDCHeader Overflow")
        m_Condition = MPendingSupplierDCHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMPendingSupplierDCHeaderException
    Inherits MPendingSupplierDCHeaderException
    Public Sub New()
        MyBase.New("No Current MPendingSupplierDCHeader")
    End Sub
End Class
