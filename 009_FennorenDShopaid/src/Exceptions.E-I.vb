' Define, for each entity the data layer handles, exceptions that report one of three cases: a
' lookup that matched nothing, a limit that was exceeded, or an operation that needed a current
' record when none was set. Each entity base class forwards its message to DShopaidException. The
' specific types beneath a base pass fixed text to it, and the not-found and overflow types also
' keep a caller's condition string. No state is shared across types. Catch clauses are tried in
' order, so list a specific type before its entity base, and that base before DShopaidException.
#Region "EporterSetting Exceptions"

#Region "   Exception::EporterSetting::Overflow"
''' <summary>
''' Thrown when an EporterSetting operation passes a limit. Message is always "EporterSetting
''' Overflow". What was exceeded travels only in the constructor argument, which is read back
''' through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class EporterSettingOverflowException
    Inherits EporterSettingException

    ''' <summary>
    ''' Dim at class level makes this field Private. Only the constructor writes it and only the
    ''' property reads it, so the condition cannot change after the exception is built.
    ''' </summary>
    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The VB string = operator treats Nothing as equal to "", so a null condition and an
            ' empty one both yield the fallback text, and the getter never returns Nothing. A
            ' condition of a single space is not empty and comes back unchanged.
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal EporterSettingCondition As String)
        ' The base gets fixed text, not the condition, so a handler that logs only Message loses
        ' the detail. For New EporterSettingOverflowException("Rows > 500"), Message is
        ' "EporterSetting Overflow" while OverflowCondition is "Rows > 500".
        MyBase.New("EporterSetting Overflow")
        m_Condition = EporterSettingCondition
    End Sub

End Class
#End Region

#Region "   Exception::EporterSetting::No Current EporterSettings"
''' <summary>
''' Signals that code asked for the current EporterSetting while none was selected. It has no
''' fields, so a handler can tell it apart only by its type or its fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentEporterSettingException
    Inherits EporterSettingException

    Sub New()
        ' Parameterless, so every instance reports identical text and there is no condition to
        ' read back.
        MyBase.New("No Current EporterSetting")
    End Sub

End Class
#End Region

#End Region

#Region "EventDetails Exceptions"
''' <summary>
''' Root of the EventDetails family. One Catch on this type handles the not-found, overflow and
''' no-current cases below, and the type can also be thrown directly with any message.
''' </summary>
<Serializable()> _
Public Class EventDetailsException
    Inherits DShopaidException

    ''' <summary>
    ''' Passes the message through unchanged. The subclasses below always call it with their own
    ''' fixed text rather than a caller's.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::EventDetails::Not Found"
''' <summary>
''' Thrown when a search for EventDetails finds nothing. The failing criteria are kept apart from
''' Message and are read through FailedCondition.
''' </summary>
<Serializable()> _
Public Class EventDetailsNotFoundException
    Inherits EventDetailsException

    Dim m_Condition As String
    ''' <summary>
    ''' The not-found types name this property FailedCondition while the overflow types name theirs
    ''' OverflowCondition. A handler must therefore know which subclass it caught before reading the
    ''' condition, and the entity base exposes neither property.
    ''' </summary>
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The argument is stored as given, untrimmed and unchecked. The fallback text is produced by
    ''' the getter on each read, so the field itself may still hold Nothing.
    ''' </summary>
    Sub New(ByVal EventDetailsCondition As String)
        MyBase.New("EventDetails Not Found")
        m_Condition = EventDetailsCondition
    End Sub

End Class
#End Region

#Region "   Exception::EventDetails::Overflow"
''' <summary>
''' Raised when an EventDetails operation exceeds a limit. Message is fixed at "EventDetails
''' Overflow" and the limit's description is read back from OverflowCondition.
''' </summary>
<Serializable()> _
Public Class EventDetailsOverflowException
    Inherits EventDetailsException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' This uses the same test as the not-found type: Nothing and "" both count as empty,
            ' so the getter substitutes the fallback text instead of returning either.
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal EventDetailsCondition As String)
        MyBase.New("EventDetails Overflow")
        m_Condition = EventDetailsCondition
    End Sub

End Class
#End Region

#Region "   Exception::EventDetails::No Current EventDetailss"
''' <summary>
''' Reports that no current EventDetails is selected. A Catch on EventDetailsException also takes
''' this, so put a Catch for this type first if it needs different handling.
''' </summary>
<Serializable()> _
Public Class NoCurrentEventDetailsException
    Inherits EventDetailsException

    Sub New()
        MyBase.New("No Current EventDetails")
    End Sub

End Class
#End Region

#End Region

#Region "EventLog Exceptions"
''' <summary>
''' Base for EventLog failures, derived directly from DShopaidException, so handlers written against
''' DShopaidException receive these too without naming them.
''' </summary>
<Serializable()> _
Public Class EventLogException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::EventLog::Not Found"
''' <summary>
''' Thrown when an EventLog lookup matches nothing. For New EventLogNotFoundException(""), Message
''' is "EventLog Not Found" and FailedCondition is "Condition not specified in the exception".
''' </summary>
<Serializable()> _
Public Class EventLogNotFoundException
    Inherits EventLogException

    ''' <summary>
    ''' Private by default as a class-level Dim. No member other than the constructor assigns it.
    ''' </summary>
    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal EventLogCondition As String)
        ' The fixed text goes to the base before the field is set, because VB requires MyBase.New
        ' to be the first statement of a constructor.
        MyBase.New("EventLog Not Found")
        m_Condition = EventLogCondition
    End Sub

End Class
#End Region

#Region "   Exception::EventLog::Overflow"
''' <summary>
''' Overflow variant for EventLog. It has the same shape as the not-found type but its own fixed
''' message and a property named OverflowCondition.
''' </summary>
<Serializable()> _
Public Class EventLogOverflowException
    Inherits EventLogException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal EventLogCondition As String)
        MyBase.New("EventLog Overflow")
        m_Condition = EventLogCondition
    End Sub

End Class
#End Region

#Region "   Exception::EventLog::No Current EventLogs"
''' <summary>
''' Carries no condition. Only its type and the text "No Current EventLog" distinguish it from the
''' other EventLog exceptions.
''' </summary>
<Serializable()> _
Public Class NoCurrentEventLogException
    Inherits EventLogException

    Sub New()
        MyBase.New("No Current EventLog")
    End Sub

End Class
#End Region

#End Region

#Region "ExpiryBatch Exceptions"
''' <summary>
''' Groups every ExpiryBatch failure under one type, so a caller can handle them together while
''' still leaving other entities' failures to a DShopaidException clause.
''' </summary>
<Serializable()> _
Public Class ExpiryBatchException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::ExpiryBatch::Not Found"
''' <summary>
''' Raised when an ExpiryBatch cannot be found. Catch this before ExpiryBatchException, because a
''' base clause listed earlier would take it first.
''' </summary>
<Serializable()> _
Public Class ExpiryBatchNotFoundException
    Inherits ExpiryBatchException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' The field is returned only when it is neither Nothing nor "", so callers can display
            ' the result without testing for null first.
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal ExpiryBatchCondition As String)
        MyBase.New("ExpiryBatch Not Found")
        m_Condition = ExpiryBatchCondition
    End Sub

End Class
#End Region

#Region "   Exception::ExpiryBatch::Overflow"
''' <summary>
''' Raised when an ExpiryBatch operation goes past a limit. The condition string is the only place
''' the limit is described.
''' </summary>
<Serializable()> _
Public Class ExpiryBatchOverflowException
    Inherits ExpiryBatchException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal ExpiryBatchCondition As String)
        ' Message is "ExpiryBatch Overflow" whatever condition is passed, so two overflows with
        ' different causes look the same when only Message is compared.
        MyBase.New("ExpiryBatch Overflow")
        m_Condition = ExpiryBatchCondition
    End Sub

End Class
#End Region

#Region "   Exception::ExpiryBatch::No Current ExpiryBatchs"
''' <summary>
''' Parameterless. Thrown when work needs a current ExpiryBatch and none is set.
''' </summary>
<Serializable()> _
Public Class NoCurrentExpiryBatchException
    Inherits ExpiryBatchException

    Sub New()
        MyBase.New("No Current ExpiryBatch")
    End Sub

End Class
#End Region

#End Region

#Region "ExpiryReplacementItem Exceptions"
''' <summary>
''' Base type for ExpiryReplacementItem errors. It adds no members beyond the pass-through
''' constructor.
''' </summary>
<Serializable()> _
Public Class ExpiryReplacementItemException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::ExpiryReplacementItem::Not Found"
''' <summary>
''' Not-found case for ExpiryReplacementItem. The message names the entity and the caller's
''' condition names the criteria.
''' </summary>
<Serializable()> _
Public Class ExpiryReplacementItemNotFoundException
    Inherits ExpiryReplacementItemException

    ''' <summary>
    ''' Holds the criteria exactly as passed. Nothing is allowed here and is masked by the property
    ''' rather than rejected.
    ''' </summary>
    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal ExpiryReplacementItemCondition As String)
        MyBase.New("ExpiryReplacementItem Not Found")
        m_Condition = ExpiryReplacementItemCondition
    End Sub

End Class
#End Region

#Region "   Exception::ExpiryReplacementItem::Overflow"
''' <summary>
''' Overflow case for ExpiryReplacementItem. Read OverflowCondition, not FailedCondition, for its
''' detail.
''' </summary>
<Serializable()> _
Public Class ExpiryReplacementItemOverflowException
    Inherits ExpiryReplacementItemException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal ExpiryReplacementItemCondition As String)
        ' New ExpiryReplacementItemOverflowException("Qty 12 > 10") gives Message
        ' "ExpiryReplacementItem Overflow" and OverflowCondition "Qty 12 > 10".
        MyBase.New("ExpiryReplacementItem Overflow")
        m_Condition = ExpiryReplacementItemCondition
    End Sub

End Class
#End Region

#Region "   Exception::ExpiryReplacementItem::No Current ExpiryReplacementItems"
''' <summary>
''' Thrown when no current ExpiryReplacementItem exists. Nothing beyond the fixed message is
''' recorded.
''' </summary>
<Serializable()> _
Public Class NoCurrentExpiryReplacementItemException
    Inherits ExpiryReplacementItemException

    Sub New()
        MyBase.New("No Current ExpiryReplacementItem")
    End Sub

End Class
#End Region

#End Region

#Region "FAChequeDetail Exceptions"
''' <summary>
''' Root for FAChequeDetail errors. The three specific types below derive from it, and it also
''' accepts an arbitrary message when thrown directly.
''' </summary>
<Serializable()> _
Public Class FAChequeDetailException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FAChequeDetail::Not Found"
''' <summary>
''' Raised when an FAChequeDetail lookup finds nothing. The criteria are available through
''' FailedCondition.
''' </summary>
<Serializable()> _
Public Class FAChequeDetailNotFoundException
    Inherits FAChequeDetailException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' The Else branch sits on the following line after a colon separator. It runs for both
            ' a Nothing field and an empty one.
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAChequeDetailCondition As String)
        MyBase.New("FAChequeDetail Not Found")
        m_Condition = FAChequeDetailCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAChequeDetail::Overflow"
''' <summary>
''' Raised when an FAChequeDetail operation passes a limit. Its detail is exposed as
''' OverflowCondition.
''' </summary>
<Serializable()> _
Public Class FAChequeDetailOverflowException
    Inherits FAChequeDetailException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAChequeDetailCondition As String)
        MyBase.New("FAChequeDetail Overflow")
        m_Condition = FAChequeDetailCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAChequeDetail::No Current FAChequeDetails"
''' <summary>
''' No current FAChequeDetail is selected. The type holds no condition field.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAChequeDetailException
    Inherits FAChequeDetailException

    Sub New()
        MyBase.New("No Current FAChequeDetail")
    End Sub

End Class
#End Region

#End Region

#Region "FAGroup Exceptions"
''' <summary>
''' Base for FAGroup errors. It forwards its message to DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class FAGroupException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FAGroup::Not Found"
''' <summary>
''' Not-found case for FAGroup. The condition is kept apart from Message and is never merged into
''' it.
''' </summary>
<Serializable()> _
Public Class FAGroupNotFoundException
    Inherits FAGroupException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Each read re-tests the field and nothing is cached, so the result depends only on
            ' what the constructor stored.
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAGroupCondition As String)
        MyBase.New("FAGroup Not Found")
        m_Condition = FAGroupCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAGroup::Overflow"
''' <summary>
''' Overflow case for FAGroup. Message is fixed at "FAGroup Overflow".
''' </summary>
<Serializable()> _
Public Class FAGroupOverflowException
    Inherits FAGroupException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAGroupCondition As String)
        MyBase.New("FAGroup Overflow")
        m_Condition = FAGroupCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAGroup::No Current FAGroups"
''' <summary>
''' Thrown when no current FAGroup exists. Callers distinguish it by type alone.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAGroupException
    Inherits FAGroupException

    Sub New()
        MyBase.New("No Current FAGroup")
    End Sub

End Class
#End Region

#End Region

#Region "FaLedger Exceptions"
''' <summary>
''' Base for FaLedger errors. Catching it covers the three FaLedger types below but none of the
''' FA-prefixed families, which derive from their own bases.
''' </summary>
<Serializable()> _
Public Class FaLedgerException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FaLedger::Not Found"
''' <summary>
''' Not-found case for FaLedger.
''' </summary>
<Serializable()> _
Public Class FaLedgerNotFoundException
    Inherits FaLedgerException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FaLedgerCondition As String)
        ' New FaLedgerNotFoundException("Code = 7") has Message "FaLedger Not Found", and
        ' FailedCondition returns "Code = 7".
        MyBase.New("FaLedger Not Found")
        m_Condition = FaLedgerCondition
    End Sub

End Class
#End Region

#Region "   Exception::FaLedger::Overflow"
''' <summary>
''' Overflow case for FaLedger. The caller's argument is exposed unchanged through
''' OverflowCondition.
''' </summary>
<Serializable()> _
Public Class FaLedgerOverflowException
    Inherits FaLedgerException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FaLedgerCondition As String)
        MyBase.New("FaLedger Overflow")
        m_Condition = FaLedgerCondition
    End Sub

End Class
#End Region

#Region "   Exception::FaLedger::No Current FaLedgers"
''' <summary>
''' Reports that no current FaLedger is set. The type is parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentFaLedgerException
    Inherits FaLedgerException

    Sub New()
        MyBase.New("No Current FaLedger")
    End Sub

End Class
#End Region

#End Region

#Region "FALinkedLedger Exceptions"
''' <summary>
''' Base for FALinkedLedger errors. Catch its subclasses ahead of it when they need separate
''' handling.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FALinkedLedger::Not Found"
''' <summary>
''' Raised when an FALinkedLedger lookup matches nothing.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerNotFoundException
    Inherits FALinkedLedgerException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' An empty string and Nothing are both treated as not supplied, so either one produces
            ' the fallback text.
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FALinkedLedgerCondition As String)
        MyBase.New("FALinkedLedger Not Found")
        m_Condition = FALinkedLedgerCondition
    End Sub

End Class
#End Region

#Region "   Exception::FALinkedLedger::Overflow"
''' <summary>
''' Raised when an FALinkedLedger operation exceeds a limit.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerOverflowException
    Inherits FALinkedLedgerException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FALinkedLedgerCondition As String)
        MyBase.New("FALinkedLedger Overflow")
        m_Condition = FALinkedLedgerCondition
    End Sub

End Class
#End Region

#Region "   Exception::FALinkedLedger::No Current FALinkedLedgers"
''' <summary>
''' No current FALinkedLedger. The exception has a fixed message and no condition.
''' </summary>
<Serializable()> _
Public Class NoCurrentFALinkedLedgerException
    Inherits FALinkedLedgerException

    Sub New()
        MyBase.New("No Current FALinkedLedger")
    End Sub

End Class
#End Region

#End Region

#Region "FAVoucherHeader Exceptions"
''' <summary>
''' Base for FAVoucherHeader errors, derived directly from DShopaidException.
''' </summary>
<Serializable()> _
Public Class FAVoucherHeaderException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FAVoucherHeader::Not Found"
''' <summary>
''' Not-found case for FAVoucherHeader. The condition is read through FailedCondition.
''' </summary>
<Serializable()> _
Public Class FAVoucherHeaderNotFoundException
    Inherits FAVoucherHeaderException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAVoucherHeaderCondition As String)
        ' The base message is the literal "FAVoucherHeader Not Found" for every instance. Only the
        ' stored condition differs between throws.
        MyBase.New("FAVoucherHeader Not Found")
        m_Condition = FAVoucherHeaderCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAVoucherHeader::Overflow"
''' <summary>
''' Overflow case for FAVoucherHeader.
''' </summary>
<Serializable()> _
Public Class FAVoucherHeaderOverflowException
    Inherits FAVoucherHeaderException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAVoucherHeaderCondition As String)
        MyBase.New("FAVoucherHeader Overflow")
        m_Condition = FAVoucherHeaderCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAVoucherHeader::No Current FAVoucherHeaders"
''' <summary>
''' Thrown when no current FAVoucherHeader is selected.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAVoucherHeaderException
    Inherits FAVoucherHeaderException

    Sub New()
        MyBase.New("No Current FAVoucherHeader")
    End Sub

End Class
#End Region

#End Region

#Region "FAVoucherMaster Exceptions"
''' <summary>
''' Base for FAVoucherMaster errors. It can be thrown directly with any message.
''' </summary>
<Serializable()> _
Public Class FAVoucherMasterException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FAVoucherMaster::Not Found"
''' <summary>
''' Not-found case for FAVoucherMaster.
''' </summary>
<Serializable()> _
Public Class FAVoucherMasterNotFoundException
    Inherits FAVoucherMasterException

    ''' <summary>
    ''' Private and assigned once. The type provides no setter, so the condition is fixed at
    ''' construction.
    ''' </summary>
    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAVoucherMasterCondition As String)
        MyBase.New("FAVoucherMaster Not Found")
        m_Condition = FAVoucherMasterCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAVoucherMaster::Overflow"
''' <summary>
''' Overflow case for FAVoucherMaster. Its detail comes from OverflowCondition.
''' </summary>
<Serializable()> _
Public Class FAVoucherMasterOverflowException
    Inherits FAVoucherMasterException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAVoucherMasterCondition As String)
        MyBase.New("FAVoucherMaster Overflow")
        m_Condition = FAVoucherMasterCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAVoucherMaster::No Current FAVoucherMasters"
''' <summary>
''' No current FAVoucherMaster. The exception carries nothing beyond its message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAVoucherMasterException
    Inherits FAVoucherMasterException

    Sub New()
        MyBase.New("No Current FAVoucherMaster")
    End Sub

End Class
#End Region

#End Region

#Region "FAVoucherTrans Exceptions"
''' <summary>
''' Base for FAVoucherTrans errors. One Catch here handles its three subclasses together.
''' </summary>
<Serializable()> _
Public Class FAVoucherTransException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FAVoucherTrans::Not Found"
''' <summary>
''' Not-found case for FAVoucherTrans.
''' </summary>
<Serializable()> _
Public Class FAVoucherTransNotFoundException
    Inherits FAVoucherTransException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAVoucherTransCondition As String)
        MyBase.New("FAVoucherTrans Not Found")
        m_Condition = FAVoucherTransCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAVoucherTrans::Overflow"
''' <summary>
''' Overflow case for FAVoucherTrans.
''' </summary>
<Serializable()> _
Public Class FAVoucherTransOverflowException
    Inherits FAVoucherTransException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                ' The parentheses around m_Condition only group the expression. The value returned
                ' is the stored string itself.
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FAVoucherTransCondition As String)
        MyBase.New("FAVoucherTrans Overflow")
        m_Condition = FAVoucherTransCondition
    End Sub

End Class
#End Region

#Region "   Exception::FAVoucherTrans::No Current FAVoucherTranss"
''' <summary>
''' Thrown when no current FAVoucherTrans is set.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAVoucherTransException
    Inherits FAVoucherTransException

    Sub New()
        MyBase.New("No Current FAVoucherTrans")
    End Sub

End Class
#End Region

#End Region

#Region "FileType Exceptions"
''' <summary>
''' Base for FileType errors.
''' </summary>
<Serializable()> _
Public Class FileTypeException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FileType::Not Found"
''' <summary>
''' Not-found case for FileType. Passing Nothing is accepted, and FailedCondition then reports the
''' fallback text.
''' </summary>
<Serializable()> _
Public Class FileTypeNotFoundException
    Inherits FileTypeException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FileTypeCondition As String)
        MyBase.New("FileType Not Found")
        m_Condition = FileTypeCondition
    End Sub

End Class
#End Region

#Region "   Exception::FileType::Overflow"
''' <summary>
''' Overflow case for FileType.
''' </summary>
<Serializable()> _
Public Class FileTypeOverflowException
    Inherits FileTypeException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FileTypeCondition As String)
        MyBase.New("FileType Overflow")
        m_Condition = FileTypeCondition
    End Sub

End Class
#End Region

#Region "   Exception::FileType::No Current FileTypes"
''' <summary>
''' No current FileType. The exception is parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentFileTypeException
    Inherits FileTypeException

    Sub New()
        MyBase.New("No Current FileType")
    End Sub

End Class
#End Region

#End Region

#Region "FreeScheme Exceptions"
''' <summary>
''' Base for FreeScheme errors. It is derived from DShopaidException like every other entity base in
''' this file.
''' </summary>
<Serializable()> _
Public Class FreeSchemeException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::FreeScheme::Not Found"
''' <summary>
''' Not-found case for FreeScheme.
''' </summary>
<Serializable()> _
Public Class FreeSchemeNotFoundException
    Inherits FreeSchemeException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FreeSchemeCondition As String)
        MyBase.New("FreeScheme Not Found")
        m_Condition = FreeSchemeCondition
    End Sub

End Class
#End Region

#Region "   Exception::FreeScheme::Overflow"
''' <summary>
''' Overflow case for FreeScheme. Message is fixed at "FreeScheme Overflow".
''' </summary>
<Serializable()> _
Public Class FreeSchemeOverflowException
    Inherits FreeSchemeException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal FreeSchemeCondition As String)
        MyBase.New("FreeScheme Overflow")
        m_Condition = FreeSchemeCondition
    End Sub

End Class
#End Region

#Region "   Exception::FreeScheme::No Current FreeSchemes"
''' <summary>
''' Thrown when no current FreeScheme is selected.
''' </summary>
<Serializable()> _
Public Class NoCurrentFreeSchemeException
    Inherits FreeSchemeException

    Sub New()
        MyBase.New("No Current FreeScheme")
    End Sub

End Class
#End Region

#End Region

#Region "GraphSettings4Module Exceptions"
''' <summary>
''' Base for GraphSettings4Module errors.
''' </summary>
<Serializable()> _
Public Class GraphSettings4ModuleException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::GraphSettings4Module::Not Found"
''' <summary>
''' Not-found case for GraphSettings4Module. The criteria are kept in a private field and are not
''' included in Message.
''' </summary>
<Serializable()> _
Public Class GraphSettings4ModuleNotFoundException
    Inherits GraphSettings4ModuleException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal GraphSettings4ModuleCondition As String)
        MyBase.New("GraphSettings4Module Not Found")
        m_Condition = GraphSettings4ModuleCondition
    End Sub

End Class
#End Region

#Region "   Exception::GraphSettings4Module::Overflow"
''' <summary>
''' Overflow case for GraphSettings4Module.
''' </summary>
<Serializable()> _
Public Class GraphSettings4ModuleOverflowException
    Inherits GraphSettings4ModuleException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal GraphSettings4ModuleCondition As String)
        MyBase.New("GraphSettings4Module Overflow")
        m_Condition = GraphSettings4ModuleCondition
    End Sub

End Class
#End Region

#Region "   Exception::GraphSettings4Module::No Current GraphSettings4Modules"
''' <summary>
''' No current GraphSettings4Module. The exception has a fixed message only.
''' </summary>
<Serializable()> _
Public Class NoCurrentGraphSettings4ModuleException
    Inherits GraphSettings4ModuleException

    Sub New()
        MyBase.New("No Current GraphSettings4Module")
    End Sub

End Class
#End Region

#End Region

#Region "Group Exceptions"
''' <summary>
''' Base for Group errors. Catch clauses for its subclasses must come before one for this type.
''' </summary>
<Serializable()> _
Public Class GroupException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::Group::Not Found"
''' <summary>
''' Not-found case for Group.
''' </summary>
<Serializable()> _
Public Class GroupNotFoundException
    Inherits GroupException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal GroupCondition As String)
        ' Message is "Group Not Found" for every instance, whatever condition is given.
        MyBase.New("Group Not Found")
        m_Condition = GroupCondition
    End Sub

End Class
#End Region

#Region "   Exception::Group::Overflow"
''' <summary>
''' Overflow case for Group.
''' </summary>
<Serializable()> _
Public Class GroupOverflowException
    Inherits GroupException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal GroupCondition As String)
        MyBase.New("Group Overflow")
        m_Condition = GroupCondition
    End Sub

End Class
#End Region

#Region "   Exception::Group::No Current Groups"
''' <summary>
''' Thrown when no current Group exists.
''' </summary>
<Serializable()> _
Public Class NoCurrentGroupException
    Inherits GroupException

    Sub New()
        MyBase.New("No Current Group")
    End Sub

End Class
#End Region

#End Region

#Region "H_BillPayment Exceptions"
''' <summary>
''' Base for H_BillPayment errors.
''' </summary>
<Serializable()> _
Public Class H_BillPaymentException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::H_BillPayment::Not Found"
''' <summary>
''' Not-found case for H_BillPayment. The detail is read through FailedCondition.
''' </summary>
<Serializable()> _
Public Class H_BillPaymentNotFoundException
    Inherits H_BillPaymentException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_BillPaymentCondition As String)
        MyBase.New("H_BillPayment Not Found")
        m_Condition = H_BillPaymentCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_BillPayment::Overflow"
''' <summary>
''' Overflow case for H_BillPayment. The detail is read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class H_BillPaymentOverflowException
    Inherits H_BillPaymentException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_BillPaymentCondition As String)
        MyBase.New("H_BillPayment Overflow")
        m_Condition = H_BillPaymentCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_BillPayment::No Current H_BillPayments"
''' <summary>
''' No current H_BillPayment.
''' </summary>
<Serializable()> _
Public Class NoCurrentH_BillPaymentException
    Inherits H_BillPaymentException

    Sub New()
        MyBase.New("No Current H_BillPayment")
    End Sub

End Class
#End Region

#End Region

#Region "H_IndentInformation Exceptions"
''' <summary>
''' Base for H_IndentInformation errors.
''' </summary>
<Serializable()> _
Public Class H_IndentInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::H_IndentInformation::Not Found"
''' <summary>
''' Not-found case for H_IndentInformation.
''' </summary>
<Serializable()> _
Public Class H_IndentInformationNotFoundException
    Inherits H_IndentInformationException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_IndentInformationCondition As String)
        MyBase.New("H_IndentInformation Not Found")
        m_Condition = H_IndentInformationCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_IndentInformation::Overflow"
''' <summary>
''' Overflow case for H_IndentInformation.
''' </summary>
<Serializable()> _
Public Class H_IndentInformationOverflowException
    Inherits H_IndentInformationException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_IndentInformationCondition As String)
        MyBase.New("H_IndentInformation Overflow")
        m_Condition = H_IndentInformationCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_IndentInformation::No Current H_IndentInformations"
''' <summary>
''' Thrown when no current H_IndentInformation is selected.
''' </summary>
<Serializable()> _
Public Class NoCurrentH_IndentInformationException
    Inherits H_IndentInformationException

    Sub New()
        MyBase.New("No Current H_IndentInformation")
    End Sub

End Class
#End Region

#End Region

#Region "H_ProductSaleInformation Exceptions"
''' <summary>
''' Base for H_ProductSaleInformation errors.
''' </summary>
<Serializable()> _
Public Class H_ProductSaleInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::H_ProductSaleInformation::Not Found"
''' <summary>
''' Not-found case for H_ProductSaleInformation.
''' </summary>
<Serializable()> _
Public Class H_ProductSaleInformationNotFoundException
    Inherits H_ProductSaleInformationException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_ProductSaleInformationCondition As String)
        MyBase.New("H_ProductSaleInformation Not Found")
        m_Condition = H_ProductSaleInformationCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_ProductSaleInformation::Overflow"
''' <summary>
''' Overflow case for H_ProductSaleInformation.
''' </summary>
<Serializable()> _
Public Class H_ProductSaleInformationOverflowException
    Inherits H_ProductSaleInformationException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_ProductSaleInformationCondition As String)
        MyBase.New("H_ProductSaleInformation Overflow")
        m_Condition = H_ProductSaleInformationCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_ProductSaleInformation::No Current H_ProductSaleInformations"
''' <summary>
''' No current H_ProductSaleInformation. The exception holds no condition.
''' </summary>
<Serializable()> _
Public Class NoCurrentH_ProductSaleInformationException
    Inherits H_ProductSaleInformationException

    Sub New()
        MyBase.New("No Current H_ProductSaleInformation")
    End Sub

End Class
#End Region

#End Region

#Region "H_PurchaseTrans Exceptions"
''' <summary>
''' Base for H_PurchaseTrans errors.
''' </summary>
<Serializable()> _
Public Class H_PurchaseTransException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::H_PurchaseTrans::Not Found"
''' <summary>
''' Not-found case for H_PurchaseTrans.
''' </summary>
<Serializable()> _
Public Class H_PurchaseTransNotFoundException
    Inherits H_PurchaseTransException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_PurchaseTransCondition As String)
        MyBase.New("H_PurchaseTrans Not Found")
        m_Condition = H_PurchaseTransCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_PurchaseTrans::Overflow"
''' <summary>
''' Overflow case for H_PurchaseTrans.
''' </summary>
<Serializable()> _
Public Class H_PurchaseTransOverflowException
    Inherits H_PurchaseTransException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_PurchaseTransCondition As String)
        MyBase.New("H_PurchaseTrans Overflow")
        m_Condition = H_PurchaseTransCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_PurchaseTrans::No Current H_PurchaseTrans"
<Serializable()> _
Public Class NoCurrentH_PurchaseTransException
    Inherits H_PurchaseTransException

    Sub New()
        ' The fixed text is "No Current H_PurchaseTrans", with no plural s appended, and matching
        ' on this Message needs that exact form.
        MyBase.New("No Current H_PurchaseTrans")
    End Sub

End Class
#End Region

#End Region

#Region "H_SaleInformation Exceptions"
''' <summary>
''' Base for H_SaleInformation errors.
''' </summary>
<Serializable()> _
Public Class H_SaleInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::H_SaleInformation::Not Found"
''' <summary>
''' Not-found case for H_SaleInformation.
''' </summary>
<Serializable()> _
Public Class H_SaleInformationNotFoundException
    Inherits H_SaleInformationException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_SaleInformationCondition As String)
        MyBase.New("H_SaleInformation Not Found")
        m_Condition = H_SaleInformationCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_SaleInformation::Overflow"
''' <summary>
''' Overflow case for H_SaleInformation.
''' </summary>
<Serializable()> _
Public Class H_SaleInformationOverflowException
    Inherits H_SaleInformationException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal H_SaleInformationCondition As String)
        MyBase.New("H_SaleInformation Overflow")
        m_Condition = H_SaleInformationCondition
    End Sub

End Class
#End Region

#Region "   Exception::H_SaleInformation::No Current H_SaleInformations"
''' <summary>
''' Thrown when no current H_SaleInformation is set.
''' </summary>
<Serializable()> _
Public Class NoCurrentH_SaleInformationException
    Inherits H_SaleInformationException

    Sub New()
        MyBase.New("No Current H_SaleInformation")
    End Sub

End Class
#End Region

#End Region

#Region "HouseKeepingLogFile Exceptions"
''' <summary>
''' Base for HouseKeepingLogFile errors.
''' </summary>
<Serializable()> _
Public Class HouseKeepingLogFileException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::HouseKeepingLogFile::Not Found"
''' <summary>
''' Not-found case for HouseKeepingLogFile.
''' </summary>
<Serializable()> _
Public Class HouseKeepingLogFileNotFoundException
    Inherits HouseKeepingLogFileException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal HouseKeepingLogFileCondition As String)
        MyBase.New("HouseKeepingLogFile Not Found")
        m_Condition = HouseKeepingLogFileCondition
    End Sub

End Class
#End Region

#Region "   Exception::HouseKeepingLogFile::Overflow"
''' <summary>
''' Overflow case for HouseKeepingLogFile.
''' </summary>
<Serializable()> _
Public Class HouseKeepingLogFileOverflowException
    Inherits HouseKeepingLogFileException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal HouseKeepingLogFileCondition As String)
        MyBase.New("HouseKeepingLogFile Overflow")
        m_Condition = HouseKeepingLogFileCondition
    End Sub

End Class
#End Region

#Region "   Exception::HouseKeepingLogFile::No Current HouseKeepingLogFiles"
''' <summary>
''' No current HouseKeepingLogFile.
''' </summary>
<Serializable()> _
Public Class NoCurrentHouseKeepingLogFileException
    Inherits HouseKeepingLogFileException

    Sub New()
        MyBase.New("No Current HouseKeepingLogFile")
    End Sub

End Class
#End Region

#End Region

#Region "ImportInformation Exceptions"
''' <summary>
''' Base for ImportInformation errors.
''' </summary>
<Serializable()> _
Public Class ImportInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class

#Region "   Exception::ImportInformation::Not Found"
''' <summary>
''' Not-found case for ImportInformation. An empty condition reads back as "Condition not specified
''' in the exception".
''' </summary>
<Serializable()> _
Public Class ImportInformationNotFoundException
    Inherits ImportInformationException

    Dim m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal ImportInformationCondition As String)
        MyBase.New("ImportInformation Not Found")
        m_Condition = ImportInformationCondition
    End Sub

End Class
#End Region

#Region "   Exception::ImportInformation::Overflow"
''' <summary>
''' Overflow case for ImportInformation.
''' </summary>
<Serializable()> _
Public Class ImportInformationOverflowException
    Inherits ImportInformationException

    Dim m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Not (m_Condition = "") Then
                Return (m_Condition)
            Else : Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Sub New(ByVal ImportInformationCondition As String)
        MyBase.New("ImportInformation Overflow")
        m_Condition = ImportInformationCondition
    End Sub

End Class
#End Region

#Region "   Exception::ImportInformation::No Current ImportInformations"
''' <summary>
''' Thrown when no current ImportInformation is selected.
''' </summary>
<Serializable()> _
Public Class NoCurrentImportInformationException
    Inherits ImportInformationException

    Sub New()
        MyBase.New("No Current ImportInformation")
    End Sub

End Class
#End Region

#End Region

''' <summary>
''' Base for IndentInfo4HdrMod errors. It carries only the message its caller passes and can be
''' caught as a DShopaidException.
''' </summary>
<Serializable()> _
Public Class IndentInfo4HdrModException
    Inherits DShopaidException

    ''' <summary>
    ''' The message is forwarded unchanged, so whatever text the thrower supplies becomes Message.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
