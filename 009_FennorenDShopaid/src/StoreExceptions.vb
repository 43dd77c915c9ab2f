' Exceptions for Store records. StoreException forwards its message to DShopaidException. Three
' subclasses fix their messages: no current store, not found, and overflow. The not-found and
' overflow subclasses store the caller's condition and return it through a read-only property,
' falling back to a standard text when it is empty or null.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentStoreException
     Inherits StoreException
    Public Sub New()
        MyBase.New("No Current Store")
    End Sub
    
End Class

''' <summary>
''' Catching StoreException covers every Store variant in one handler.
''' </summary>
<Serializable()> Public Class StoreException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class StoreNotFoundException
     Inherits StoreException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing equals "" under Visual Basic comparison, so both produce the fallback
            ' string.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The condition does not appear in Message; handlers must read FailedCondition to see it.
    ''' </summary>
    Public Sub New(ByVal StoreCondition As String)
        MyBase.New("Store Not Found")
        m_Condition = StoreCondition
    End Sub
    
End Class

<Serializable()> Public Class StoreOverflowException
     Inherits StoreException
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
    
    Public Sub New(ByVal StoreCondition As String)
        MyBase.New("Store Overflow")
        m_Condition = StoreCondition
    End Sub
    
End Class
