' Exceptions for SupplierTrans records. SupplierTransException forwards a caller-chosen message to
' DShopaidException. The no-current, not-found and overflow subclasses each pass a fixed message.
' The not-found and overflow subclasses also keep the condition string they were given and expose
' it read-only, substituting a default text for a null or empty value.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierTransException
     Inherits SupplierTransException
    Public Sub New()
        MyBase.New("No Current SupplierTrans")
    End Sub
    
End Class

''' <summary>
''' One Catch on this base type handles every SupplierTrans variant.
''' </summary>
<Serializable()> Public Class SupplierTransException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierTransNotFoundException
     Inherits SupplierTransException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A null condition compares as "" under Visual Basic rules and returns the fallback
            ' text.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The condition is not included in Message, so logging Message alone loses it.
    ''' </summary>
    Public Sub New(ByVal SupplierTransCondition As String)
        MyBase.New("SupplierTrans Not Found")
        m_Condition = SupplierTransCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierTransOverflowException
     Inherits SupplierTransException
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
    
    Public Sub New(ByVal SupplierTransCondition As String)
        MyBase.New("SupplierTrans Overflow")
        m_Condition = SupplierTransCondition
    End Sub
    
End Class
