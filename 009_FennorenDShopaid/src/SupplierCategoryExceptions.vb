' Exceptions for SupplierCategory records. SupplierCategoryException relays a message to
' DShopaidException. Three subclasses fix their messages: no current record, not found, and
' overflow. The not-found and overflow types also store the condition passed in and return it
' through a read-only property, falling back to a standard sentence when the stored text is empty
' or null.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierCategoryException
     Inherits SupplierCategoryException
    Public Sub New()
        MyBase.New("No Current SupplierCategory")
    End Sub
    
End Class

''' <summary>
''' The message passes straight through, letting each subclass choose its constant text.
''' </summary>
<Serializable()> Public Class SupplierCategoryException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierCategoryNotFoundException
     Inherits SupplierCategoryException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of Nothing passes the same test as "" in Visual Basic and returns the
            ' default text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    Public Sub New(ByVal SupplierCategoryCondition As String)
        MyBase.New("SupplierCategory Not Found")
        m_Condition = SupplierCategoryCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierCategoryOverflowException
     Inherits SupplierCategoryException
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
    ''' Only the condition differs between overflow throws; Message is constant.
    ''' </summary>
    Public Sub New(ByVal SupplierCategoryCondition As String)
        MyBase.New("SupplierCategory Overflow")
        m_Condition = SupplierCategoryCondition
    End Sub
    
End Class
