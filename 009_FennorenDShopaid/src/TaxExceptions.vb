' Exceptions for Tax records. TaxException passes its message on to DShopaidException. The
' no-current, not-found and overflow subclasses each set a constant message. The not-found and
' overflow subclasses also keep the condition given at construction and return it read-only, with
' a default sentence when it is empty or null.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentTaxException
     Inherits TaxException
    Public Sub New()
        MyBase.New("No Current Tax")
    End Sub
    
End Class

''' <summary>
''' A single Catch on TaxException covers all three Tax variants.
''' </summary>
<Serializable()> Public Class TaxException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class TaxNotFoundException
     Inherits TaxException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of Nothing matches "" here in Visual Basic and returns the fallback.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Message is fixed; read FailedCondition for the lookup detail.
    ''' </summary>
    Public Sub New(ByVal TaxCondition As String)
        MyBase.New("Tax Not Found")
        m_Condition = TaxCondition
    End Sub
    
End Class

<Serializable()> Public Class TaxOverflowException
     Inherits TaxException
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
    
    Public Sub New(ByVal TaxCondition As String)
        MyBase.New("Tax Overflow")
        m_Condition = TaxCondition
    End Sub
    
End Class
