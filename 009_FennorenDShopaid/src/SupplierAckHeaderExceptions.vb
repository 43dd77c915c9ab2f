' Exceptions for SupplierAckHeader records. SupplierAckHeaderException passes any message on to
' DShopaidException. The no-current, not-found and overflow subclasses supply fixed messages. The
' not-found and overflow types keep the triggering condition in a private field, and a read-only
' property returns it, or a default string when the field is empty or Nothing.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierAckHeaderException
     Inherits SupplierAckHeaderException
    Public Sub New()
        MyBase.New("No Current SupplierAckHeader")
    End Sub
    
End Class

''' <summary>
''' Catching this base type handles every SupplierAckHeader variant in one place.
''' </summary>
<Serializable()> Public Class SupplierAckHeaderException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierAckHeaderNotFoundException
     Inherits SupplierAckHeaderException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" are equal under Visual Basic's <>, so either gives the fallback
            ' string.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The condition is stored separately and is not part of Message.
    ''' </summary>
    Public Sub New(ByVal SupplierAckHeaderCondition As String)
        MyBase.New("SupplierAckHeader Not Found")
        m_Condition = SupplierAckHeaderCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierAckHeaderOverflowException
     Inherits SupplierAckHeaderException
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
    
    Public Sub New(ByVal SupplierAckHeaderCondition As String)
        MyBase.New("SupplierAckHeader Overflow")
        m_Condition = SupplierAckHeaderCondition
    End Sub
    
End Class
