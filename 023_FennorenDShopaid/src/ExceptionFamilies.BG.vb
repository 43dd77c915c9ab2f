' Exception families of 025's BGBatch, BGTransferDetail and BGTransferHeader (not in
' ExceptionFamilies.*.vb), in the pattern of the others: <X>Exception over DShopaidException,
' <X>NotFoundException and <X>OverflowException keeping the failed condition.

#Region " BGBatch "

''' <summary>
''' Defines three parallel exception families for batch, transfer detail and transfer header
''' records. Each family has a root class derived from DShopaidException, so callers can catch one
''' family as a whole or catch the shared base for all three. The not-found and overflow subclasses
''' set their own Message. They keep the caller's condition text behind a read-only property that
''' returns a placeholder when that text is empty.
''' </summary>
<Serializable()> _
Public Class BGBatchException
    Inherits DShopaidException
    ''' <summary>
    ''' Message passes unchanged to DShopaidException, while the subclasses below call this with
    ''' fixed text instead.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BGBatchNotFoundException
    Inherits BGBatchException
    ''' <summary>
    ''' Assigned only in the constructor, so the property reports the value given at construction.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB string comparison treats Nothing as equal to "", so both a null and an empty
            ' condition yield the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BGBatchCondition As String)
        ' The caller's argument goes only to the condition; Message stays this fixed text whatever
        ' is passed.
        MyBase.New("BGBatch Not Found")
        m_Condition = BGBatchCondition
    End Sub
End Class

<Serializable()> _
Public Class BGBatchOverflowException
    Inherits BGBatchException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Same fallback rule as FailedCondition; the not-found and overflow kinds differ only
            ' in property name and message.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BGBatchCondition As String)
        MyBase.New("BGBatch Overflow")
        m_Condition = BGBatchCondition
    End Sub
End Class

#End Region

#Region " BGTransferDetail "

<Serializable()> _
Public Class BGTransferDetailException
    Inherits DShopaidException
    ''' <summary>
    ''' Catching this type also catches its not-found and overflow subclasses.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BGTransferDetailNotFoundException
    Inherits BGTransferDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of "ID=5" comes back as is, while Nothing comes back as the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BGTransferDetailCondition As String)
        MyBase.New("BGTransferDetail Not Found")
        m_Condition = BGTransferDetailCondition
    End Sub
End Class

<Serializable()> _
Public Class BGTransferDetailOverflowException
    Inherits BGTransferDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BGTransferDetailCondition As String)
        MyBase.New("BGTransferDetail Overflow")
        m_Condition = BGTransferDetailCondition
    End Sub
End Class

#End Region

#Region " BGTransferHeader "

<Serializable()> _
Public Class BGTransferHeaderException
    Inherits DShopaidException
    ''' <summary>
    ''' Related to the batch and detail roots only through DShopaidException.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class BGTransferHeaderNotFoundException
    Inherits BGTransferHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BGTransferHeaderCondition As String)
        MyBase.New("BGTransferHeader Not Found")
        m_Condition = BGTransferHeaderCondition
    End Sub
End Class

<Serializable()> _
Public Class BGTransferHeaderOverflowException
    Inherits BGTransferHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BGTransferHeaderCondition As String)
        ' Overflow and not-found subclasses of one family differ only in this fixed message and
        ' their property name.
        MyBase.New("BGTransferHeader Overflow")
        m_Condition = BGTransferHeaderCondition
    End Sub
End Class

#End Region
