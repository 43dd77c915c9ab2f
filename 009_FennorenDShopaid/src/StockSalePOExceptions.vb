' Exceptions for StockSalePO records. StockSalePOException relays a message to DShopaidException.
' The no-current, not-found and overflow variants each supply a fixed message. The not-found and
' overflow variants also remember the condition passed in and return it through a read-only
' property, which gives a default text when the stored value is empty or Nothing.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentStockSalePOException
     Inherits StockSalePOException
    Public Sub New()
        MyBase.New("No Current StockSalePO")
    End Sub
    
End Class

<Serializable()> Public Class StockSalePOException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class StockSalePONotFoundException
     Inherits StockSalePOException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' An empty or null condition both fail this test in Visual Basic, so the default text
            ' is returned for either.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal StockSalePOCondition As String)
        MyBase.New("StockSalePO Not Found")
        m_Condition = StockSalePOCondition
    End Sub
    
End Class

<Serializable()> Public Class StockSalePOOverflowException
     Inherits StockSalePOException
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
    ''' Message stays constant, so code that tells overflows apart must read OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal StockSalePOCondition As String)
        MyBase.New("StockSalePO Overflow")
        m_Condition = StockSalePOCondition
    End Sub
    
End Class
