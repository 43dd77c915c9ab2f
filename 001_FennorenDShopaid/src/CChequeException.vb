' CCheque exceptions, with CChequeException as the base over three subtypes. The not-found and
' overflow types store a condition and expose it through a property that falls back to a default
' line. The no-current type carries only its fixed message. All of them derive from
' DShopaidException.
#Region "CCheque Exceptions"
''' <summary>
''' The base type, so one Catch covers every CCheque error.
''' </summary>
<Serializable()> _
Public Class CChequeException
    Inherits Fennoren.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class CChequeNotFoundException
    Inherits CChequeException
    Private m_Condition As String

    Public Sub New(ByVal CChequeCondition As String)
        MyBase.New("CCheque Not Found")
        ' Kept exactly as given and not included in the Message text.
        m_Condition = CChequeCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "ChequeNo = 1001" returns as is, while "" or Nothing returns the default
            ' line.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class CChequeOverflowException
    Inherits CChequeException
    Private m_Condition As String

    Public Sub New(ByVal CChequeCondition As String)
        MyBase.New("CCheque Overflow")
        m_Condition = CChequeCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Applies the same blank check as FailedCondition to the overflow condition.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentCChequeException
    Inherits CChequeException

    Public Sub New()
        MyBase.New("No Current CCheque")
    End Sub

End Class
#End Region
