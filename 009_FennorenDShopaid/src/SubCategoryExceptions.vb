' Exceptions for SubCategory records, rooted at SubCategoryException, which passes its message to
' DShopaidException. The no-current, not-found and overflow subclasses fix their own messages. The
' not-found and overflow subclasses keep the condition string given at construction and return it
' read-only, or a default text when it is empty or null.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSubCategoryException
     Inherits SubCategoryException
    Public Sub New()
        MyBase.New("No Current SubCategory")
    End Sub
    
End Class

''' <summary>
''' One Catch on this base type covers every SubCategory variant.
''' </summary>
<Serializable()> Public Class SubCategoryException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SubCategoryNotFoundException
     Inherits SubCategoryException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic compares Nothing as "", so a null or empty condition both yield the
            ' fallback.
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
    Public Sub New(ByVal SubCategoryCondition As String)
        MyBase.New("SubCategory Not Found")
        m_Condition = SubCategoryCondition
    End Sub
    
End Class

<Serializable()> Public Class SubCategoryOverflowException
     Inherits SubCategoryException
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
    
    Public Sub New(ByVal SubCategoryCondition As String)
        MyBase.New("SubCategory Overflow")
        m_Condition = SubCategoryCondition
    End Sub
    
End Class
