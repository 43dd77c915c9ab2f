' Exceptions for SupplierDCModifiedInformation records. SupplierDCModifiedInformationException
' sends a caller's message to DShopaidException. The no-current, not-found and overflow subclasses
' each set a constant message. The not-found and overflow variants also hold the condition that
' led to the throw and expose it read-only. When that condition is null or empty, the property
' returns a fixed explanatory sentence instead.
Imports Fennoren.wsLicCrypt

<Serializable()> Public Class NoCurrentSupplierDCModifiedInformationException
     Inherits SupplierDCModifiedInformationException
    ''' <summary>
    ''' No condition is accepted, so this variant carries only its fixed message.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current SupplierDCModifiedInformation")
    End Sub
    
End Class

''' <summary>
''' A common base, so one Catch handles every SupplierDCModifiedInformation variant.
''' </summary>
<Serializable()> Public Class SupplierDCModifiedInformationException
     Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
    
End Class

<Serializable()> Public Class SupplierDCModifiedInformationNotFoundException
     Inherits SupplierDCModifiedInformationException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic's <> treats Nothing as "", so both null and empty reach the fallback
            ' branch.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property
    
    ''' <summary>
    ''' The condition is kept out of Message; read FailedCondition to get it.
    ''' </summary>
    Public Sub New(ByVal SupplierDCModifiedInformationCondition As String)
        MyBase.New("SupplierDCModifiedInformation Not Found")
        m_Condition = SupplierDCModifiedInformationCondition
    End Sub
    
End Class

<Serializable()> Public Class SupplierDCModifiedInformationOverflowException
     Inherits SupplierDCModifiedInformationException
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
    
    Public Sub New(ByVal SupplierDCModifiedInformationCondition As String)
        MyBase.New("SupplierDCModifiedInformation Overflow")
        m_Condition = SupplierDCModifiedInformationCondition
    End Sub
    
End Class
