' Exceptions for SupplierAdjHeader records. SupplierAdjHeaderException forwards its message to
' DShopaidException. The no-current, not-found and overflow subclasses each pass a fixed string.
' The not-found and overflow subclasses also retain the condition given by the thrower and expose
' it through a read-only property that substitutes a default text for null or empty input.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierAdjHeaderException
     Inherits SupplierAdjHeaderException
    Public Sub New()
        MyBase.New("No Current SupplierAdjHeader")
    End Sub
    
End Class

''' <summary>
''' A single Catch on this type covers every SupplierAdjHeader variant.
''' </summary>
<Serializable()> Public Class SupplierAdjHeaderException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierAdjHeaderNotFoundException
     Inherits SupplierAdjHeaderException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic treats Nothing like "" here, so a null condition returns the fallback
            ' rather than Nothing.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' Message stays fixed; handlers must downcast and read FailedCondition for the detail.
    ''' </summary>
    Public Sub New(ByVal SupplierAdjHeaderCondition As String)
        MyBase.New("SupplierAdjHeader Not Found")
        m_Condition = SupplierAdjHeaderCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierAdjHeaderOverflowException
     Inherits SupplierAdjHeaderException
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
    
    Public Sub New(ByVal SupplierAdjHeaderCondition As String)
        MyBase.New("SupplierAdjHeader Overflow")
        m_Condition = SupplierAdjHeaderCondition
    End Sub
    
End Class
