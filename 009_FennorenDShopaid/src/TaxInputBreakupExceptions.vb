' Exceptions for TaxInputBreakup records. TaxInputBreakupException forwards a message to
' DShopaidException, and two subclasses derive from it: a no-current variant and a not-found
' variant, each with a fixed message. The not-found variant also stores the caller's condition for
' FailedCondition.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentTaxInputBreakupException
     Inherits TaxInputBreakupException
    Public Sub New()
        MyBase.New("No Current TaxInputBreakup")
    End Sub
    
End Class

<Serializable()> Public Class TaxInputBreakupException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class TaxInputBreakupNotFoundException
     Inherits TaxInputBreakupException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A null condition compares as "" in Visual Basic, so it returns the fallback text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal TaxInputBreakupCondition As String)
        MyBase.New("TaxInputBreakup Not Found")
        m_Condition = TaxInputBreakupCondition
    End Sub
    
End Class
