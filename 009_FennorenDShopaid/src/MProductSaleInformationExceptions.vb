''' <summary>
''' Defines the MProductSaleInformation error hierarchy on top of DShopaidException. A base class
''' takes any message, and three subclasses cover a missing record, an exceeded limit and no current
''' record. The condition given to the not-found or overflow constructor is stored separately and
''' exposed by a read-only property, so Message stays the same for every instance of a type.
''' </summary>
<Serializable()> _
Public Class MProductSaleInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class MProductSaleInformationNotFoundException
    Inherits MProductSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" or Nothing returns the fallback sentence, while "Id=7" returns
            ' "Id=7".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MProductSaleInformationCondition As String)
        MyBase.New("MProductSaleInformation Not Found")
        m_Condition = MProductSaleInformationCondition
    End Sub
End Class

<Serializable()> _
Public Class MProductSaleInformationOverflowException
    Inherits MProductSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MProductSaleInformationCondition As String)
        MyBase.New("MProductSaleInformation Overflow")
        m_Condition = MProductSaleInformationCondition
    End Sub
End Class

<Serializable()> _
Public Class NoCurrentMProductSaleInformationException
    Inherits MProductSaleInformationException
    Public Sub New()
        MyBase.New("No Current MProductSaleInformation")
    End Sub
End Class
