' Exceptions for BeatMaster operations. All of them descend from the DShopaidException in the
' Fennoren.DShopaid namespace by way of BeatMasterException. The not-found and overflow types pair
' a fixed message with the condition supplied by the caller. The no-current type takes no
' arguments.
#Region "BeatMaster Exceptions"
''' <summary>
''' A common parent, so handlers can tell BeatMaster failures apart from other DShopaidException
''' errors.
''' </summary>
<Serializable()> _
Public Class BeatMasterException
    Inherits Fennoren.DShopaid.DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BeatMasterNotFoundException
    Inherits BeatMasterException
    Private m_Condition As String

    Public Sub New(ByVal BeatMasterCondition As String)
        MyBase.New("BeatMaster Not Found")
        ' Only this field varies between instances; the Message text is the same every time.
        m_Condition = BeatMasterCondition
    End Sub

    Public ReadOnly Property FailedCondition() As String
        Get
            ' An empty or Nothing condition gives the fallback text, and anything else is returned
            ' verbatim.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class BeatMasterOverflowException
    Inherits BeatMasterException
    Private m_Condition As String

    Public Sub New(ByVal BeatMasterCondition As String)
        MyBase.New("BeatMaster Overflow")
        m_Condition = BeatMasterCondition
    End Sub

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Applies the same empty-versus-set test to the overflow condition.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property
End Class

<Serializable()> _
Public Class NoCurrentBeatMasterException
    Inherits BeatMasterException

    Public Sub New()
        MyBase.New("No Current BeatMaster")
    End Sub

End Class
#End Region
