' Exceptions for StoreTrans records. StoreTransException relays a caller's message up to
' DShopaidException. The no-current, not-found and overflow subclasses each pass a constant
' message. The not-found and overflow subclasses also hold the condition string supplied at the
' throw site, exposed read-only with a default sentence substituted when it is null or empty.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentStoreTransException
     Inherits StoreTransException
    Public Sub New()
        MyBase.New("No Current StoreTrans")
    End Sub
    
End Class

<Serializable()> Public Class StoreTransException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class StoreTransNotFoundException
     Inherits StoreTransException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of Nothing is treated like "" by this comparison and returns the
            ' fallback text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal StoreTransCondition As String)
        MyBase.New("StoreTrans Not Found")
        m_Condition = StoreTransCondition
    End Sub
    
End Class

<Serializable()> Public Class StoreTransOverflowException
     Inherits StoreTransException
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
    ''' The caller's detail lives only in m_Condition. Message is always "StoreTrans Overflow".
    ''' </summary>
    Public Sub New(ByVal StoreTransCondition As String)
        MyBase.New("StoreTrans Overflow")
        m_Condition = StoreTransCondition
    End Sub
    
End Class
