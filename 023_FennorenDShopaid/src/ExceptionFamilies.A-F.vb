' Exception families that the row classes (023 Generic*, 025 Data4Sql) and the desktop helper name
' but that no part builds, written in the one pattern of the existing families (see 009
' MonthEndBatch.vb): <X>Exception over DShopaidException, <X>NotFoundException and
' <X>OverflowException keeping the failed condition, NoCurrent<X>Exception for a row already
' written or deleted. Members an existing family already has, or that no line names, are not written.

#Region " AdmissionDischargeDetail "

''' <summary>
''' Each region declares one record family in a single shape: a base &lt;X&gt;Exception that only
''' hands its message to DShopaidException, plus subclasses that fix their own Message text. The
''' NotFound and Overflow subclasses take one condition string, keep it in a private field and
''' return it through FailedCondition or OverflowCondition; an empty or Nothing condition is
''' replaced by a fixed phrase. NoCurrent subclasses take no argument. Since each subclass derives
''' from its family base, one Catch on the base takes every case of that family, and a Catch on
''' DShopaidException takes every family whose base is declared here.
''' </summary>
<Serializable()> _
Public Class AdmissionDischargeDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The Message is fixed, so the condition that matched nothing is kept only in m_Condition. A
''' handler that needs it must read FailedCondition, not Message.
''' </summary>
<Serializable()> _
Public Class AdmissionDischargeDetailNotFoundException
    Inherits AdmissionDischargeDetailException
    ''' <summary>
    ''' Assigned once by the constructor and private, so the property returns the same text for the
    ''' life of the exception.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic string comparison treats Nothing as equal to an empty string, so
            ' Nothing and an empty condition both give the fallback phrase. Any other text comes
            ' back exactly as it was passed in.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    ''' <summary>
    ''' MyBase.New has to be the first statement, so the fixed message is set before the condition
    ''' is stored. The condition is stored without any check.
    ''' </summary>
    Public Sub New(ByVal AdmissionDischargeDetailCondition As String)
        MyBase.New("AdmissionDischargeDetail Not Found")
        m_Condition = AdmissionDischargeDetailCondition
    End Sub
End Class

''' <summary>
''' Same shape as the not-found case, but the Message reads 'AdmissionDischargeDetail Overflow' and
''' the condition is read through OverflowCondition. Code that catches both must branch on the type
''' to reach the text.
''' </summary>
<Serializable()> _
Public Class AdmissionDischargeDetailOverflowException
    Inherits AdmissionDischargeDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal AdmissionDischargeDetailCondition As String)
        MyBase.New("AdmissionDischargeDetail Overflow")
        m_Condition = AdmissionDischargeDetailCondition
    End Sub
End Class

#End Region

#Region " AdvanceInfo "

''' <summary>
''' Base of the AdvanceInfo family. It adds no state and passes its message straight to
''' DShopaidException, so a Catch on this type also takes the three subclasses below.
''' </summary>
<Serializable()> _
Public Class AdvanceInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Built with the condition that found no AdvanceInfo row. Message stays 'AdvanceInfo Not Found'
''' whatever the condition is.
''' </summary>
<Serializable()> _
Public Class AdvanceInfoNotFoundException
    Inherits AdvanceInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' AdvanceInfoNotFoundException(Nothing) and a call with an empty string both report
            ' 'Condition not specified in the exception' here. A non-empty condition is returned
            ' unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal AdvanceInfoCondition As String)
        MyBase.New("AdvanceInfo Not Found")
        m_Condition = AdvanceInfoCondition
    End Sub
End Class

''' <summary>
''' The overflow case keeps its condition for OverflowCondition. Its Message 'AdvanceInfo Overflow'
''' never includes that text.
''' </summary>
<Serializable()> _
Public Class AdvanceInfoOverflowException
    Inherits AdvanceInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal AdvanceInfoCondition As String)
        MyBase.New("AdvanceInfo Overflow")
        m_Condition = AdvanceInfoCondition
    End Sub
End Class

''' <summary>
''' Carries no condition at all. Its Message is fixed at 'No Current AdvanceInfo', so the type
''' itself is the only detail a handler receives.
''' </summary>
<Serializable()> _
Public Class NoCurrentAdvanceInfoException
    Inherits AdvanceInfoException
    Public Sub New()
        MyBase.New("No Current AdvanceInfo")
    End Sub
End Class

#End Region

#Region " AgeGroup "

''' <summary>
''' Base of the AgeGroup family. Because the constructor takes any message, code may also raise it
''' directly with its own text, outside the three fixed-message subclasses.
''' </summary>
<Serializable()> _
Public Class AgeGroupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition passed in is kept apart from the fixed message 'AgeGroup Not Found'.
''' </summary>
<Serializable()> _
Public Class AgeGroupNotFoundException
    Inherits AgeGroupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition, or the fallback phrase when the stored value is
            ' Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal AgeGroupCondition As String)
        MyBase.New("AgeGroup Not Found")
        m_Condition = AgeGroupCondition
    End Sub
End Class

''' <summary>
''' AgeGroup overflow. The condition is exposed as OverflowCondition under the same fallback rule as
''' FailedCondition.
''' </summary>
<Serializable()> _
Public Class AgeGroupOverflowException
    Inherits AgeGroupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal AgeGroupCondition As String)
        MyBase.New("AgeGroup Overflow")
        m_Condition = AgeGroupCondition
    End Sub
End Class

''' <summary>
''' Has a parameterless constructor only, so no condition can be attached.
''' </summary>
<Serializable()> _
Public Class NoCurrentAgeGroupException
    Inherits AgeGroupException
    Public Sub New()
        MyBase.New("No Current AgeGroup")
    End Sub
End Class

#End Region

#Region " BackDatedLog "

''' <summary>
''' Base of the BackDatedLog family. It only forwards its message to DShopaidException.
''' </summary>
<Serializable()> _
Public Class BackDatedLogException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for BackDatedLog. The caller's condition is readable only through
''' FailedCondition.
''' </summary>
<Serializable()> _
Public Class BackDatedLogNotFoundException
    Inherits BackDatedLogException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of Nothing yields the fallback phrase, not Nothing, so callers can print
            ' the result without a null check.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BackDatedLogCondition As String)
        MyBase.New("BackDatedLog Not Found")
        m_Condition = BackDatedLogCondition
    End Sub
End Class

''' <summary>
''' Overflow case for BackDatedLog. A handler written for the not-found case will not see this type
''' unless it catches BackDatedLogException or a wider type.
''' </summary>
<Serializable()> _
Public Class BackDatedLogOverflowException
    Inherits BackDatedLogException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BackDatedLogCondition As String)
        MyBase.New("BackDatedLog Overflow")
        m_Condition = BackDatedLogCondition
    End Sub
End Class

''' <summary>
''' Fixed message 'No Current BackDatedLog' and no extra state.
''' </summary>
<Serializable()> _
Public Class NoCurrentBackDatedLogException
    Inherits BackDatedLogException
    Public Sub New()
        MyBase.New("No Current BackDatedLog")
    End Sub
End Class

#End Region

#Region " BackupLog "

''' <summary>
''' Base of the BackupLog family. A Catch on this type also takes BackupLogNotFoundException,
''' BackupLogOverflowException and NoCurrentBackupLogException.
''' </summary>
<Serializable()> _
Public Class BackupLogException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Keeps the lookup condition in m_Condition. Message stays 'BackupLog Not Found'.
''' </summary>
<Serializable()> _
Public Class BackupLogNotFoundException
    Inherits BackupLogException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: a condition of "" gives 'Condition not specified in the exception'. Any
            ' non-empty text is returned unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BackupLogCondition As String)
        MyBase.New("BackupLog Not Found")
        m_Condition = BackupLogCondition
    End Sub
End Class

''' <summary>
''' The overflow condition is kept the same way as in the not-found case, but under the property
''' name OverflowCondition.
''' </summary>
<Serializable()> _
Public Class BackupLogOverflowException
    Inherits BackupLogException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BackupLogCondition As String)
        MyBase.New("BackupLog Overflow")
        m_Condition = BackupLogCondition
    End Sub
End Class

''' <summary>
''' No constructor argument, so the exception records nothing beyond its type and fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentBackupLogException
    Inherits BackupLogException
    Public Sub New()
        MyBase.New("No Current BackupLog")
    End Sub
End Class

#End Region

#Region " BarcodePrintSetting "

''' <summary>
''' Base of the BarcodePrintSetting family, forwarding its message unchanged.
''' </summary>
<Serializable()> _
Public Class BarcodePrintSettingException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The fixed Message hides the condition, which only FailedCondition reveals.
''' </summary>
<Serializable()> _
Public Class BarcodePrintSettingNotFoundException
    Inherits BarcodePrintSettingException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback phrase appears only when the stored condition is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BarcodePrintSettingCondition As String)
        MyBase.New("BarcodePrintSetting Not Found")
        m_Condition = BarcodePrintSettingCondition
    End Sub
End Class

''' <summary>
''' BarcodePrintSetting overflow, carrying its condition in m_Condition.
''' </summary>
<Serializable()> _
Public Class BarcodePrintSettingOverflowException
    Inherits BarcodePrintSettingException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BarcodePrintSettingCondition As String)
        MyBase.New("BarcodePrintSetting Overflow")
        m_Condition = BarcodePrintSettingCondition
    End Sub
End Class

''' <summary>
''' Raised with the fixed text 'No Current BarcodePrintSetting'.
''' </summary>
<Serializable()> _
Public Class NoCurrentBarcodePrintSettingException
    Inherits BarcodePrintSettingException
    Public Sub New()
        MyBase.New("No Current BarcodePrintSetting")
    End Sub
End Class

#End Region

#Region " Billtenderdetail "

''' <summary>
''' Base of the Billtenderdetail family. Its subclasses are the not-found and overflow cases only.
''' </summary>
<Serializable()> _
Public Class BilltenderdetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Message 'Billtenderdetail Not Found'. The condition is available through FailedCondition.
''' </summary>
<Serializable()> _
Public Class BilltenderdetailNotFoundException
    Inherits BilltenderdetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and empty are treated alike here because of Visual Basic string comparison,
            ' so both give the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BilltenderdetailCondition As String)
        MyBase.New("Billtenderdetail Not Found")
        m_Condition = BilltenderdetailCondition
    End Sub
End Class

''' <summary>
''' Overflow case. The constructor stores its argument as given.
''' </summary>
<Serializable()> _
Public Class BilltenderdetailOverflowException
    Inherits BilltenderdetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BilltenderdetailCondition As String)
        MyBase.New("Billtenderdetail Overflow")
        m_Condition = BilltenderdetailCondition
    End Sub
End Class

#End Region

#Region " BillTrackingMaster "

''' <summary>
''' Base of the BillTrackingMaster family, with no state of its own.
''' </summary>
<Serializable()> _
Public Class BillTrackingMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for BillTrackingMaster. Message and condition are held separately.
''' </summary>
<Serializable()> _
Public Class BillTrackingMasterNotFoundException
    Inherits BillTrackingMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the caller's condition text, or the fallback phrase when that text is
            ' Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BillTrackingMasterCondition As String)
        MyBase.New("BillTrackingMaster Not Found")
        m_Condition = BillTrackingMasterCondition
    End Sub
End Class

''' <summary>
''' Overflow case, read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class BillTrackingMasterOverflowException
    Inherits BillTrackingMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal BillTrackingMasterCondition As String)
        MyBase.New("BillTrackingMaster Overflow")
        m_Condition = BillTrackingMasterCondition
    End Sub
End Class

#End Region

#Region " CancelledCCheque "

''' <summary>
''' Base of the CancelledCCheque family. It forwards its message to DShopaidException.
''' </summary>
<Serializable()> _
Public Class CancelledCChequeException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Message 'CancelledCCheque Not Found'. The failed condition travels in m_Condition.
''' </summary>
<Serializable()> _
Public Class CancelledCChequeNotFoundException
    Inherits CancelledCChequeException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback phrase stands in for a Nothing or empty condition, so log lines always
            ' get some text.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CancelledCChequeCondition As String)
        MyBase.New("CancelledCCheque Not Found")
        m_Condition = CancelledCChequeCondition
    End Sub
End Class

''' <summary>
''' Overflow case for CancelledCCheque, built the same way as the not-found case.
''' </summary>
<Serializable()> _
Public Class CancelledCChequeOverflowException
    Inherits CancelledCChequeException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CancelledCChequeCondition As String)
        MyBase.New("CancelledCCheque Overflow")
        m_Condition = CancelledCChequeCondition
    End Sub
End Class

#End Region

#Region " CashPickup "

''' <summary>
''' Base of the CashPickup family. A Catch here takes both CashPickup subclasses.
''' </summary>
<Serializable()> _
Public Class CashPickupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition goes to m_Condition after the base constructor has set the fixed message.
''' </summary>
<Serializable()> _
Public Class CashPickupNotFoundException
    Inherits CashPickupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: CashPickupNotFoundException(Nothing).FailedCondition gives 'Condition not
            ' specified in the exception'.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CashPickupCondition As String)
        MyBase.New("CashPickup Not Found")
        m_Condition = CashPickupCondition
    End Sub
End Class

''' <summary>
''' Overflow case with the fixed message 'CashPickup Overflow'.
''' </summary>
<Serializable()> _
Public Class CashPickupOverflowException
    Inherits CashPickupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CashPickupCondition As String)
        MyBase.New("CashPickup Overflow")
        m_Condition = CashPickupCondition
    End Sub
End Class

#End Region

#Region " CChequesforApproval "

''' <summary>
''' Base of the CChequesforApproval family.
''' </summary>
<Serializable()> _
Public Class CChequesforApprovalException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. Only FailedCondition exposes the condition text.
''' </summary>
<Serializable()> _
Public Class CChequesforApprovalNotFoundException
    Inherits CChequesforApprovalException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The stored text is returned unless it compares equal to an empty string.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CChequesforApprovalCondition As String)
        MyBase.New("CChequesforApproval Not Found")
        m_Condition = CChequesforApprovalCondition
    End Sub
End Class

''' <summary>
''' Overflow case, keeping its condition for OverflowCondition.
''' </summary>
<Serializable()> _
Public Class CChequesforApprovalOverflowException
    Inherits CChequesforApprovalException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CChequesforApprovalCondition As String)
        MyBase.New("CChequesforApproval Overflow")
        m_Condition = CChequesforApprovalCondition
    End Sub
End Class

#End Region

#Region " CCreditDebitNote "

''' <summary>
''' This type derives from CCreditDebitNoteException, so a handler for that type takes it as well.
''' </summary>
<Serializable()> _
Public Class CCreditDebitNoteOverflowException
    Inherits CCreditDebitNoteException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' An empty or Nothing condition gives the fallback phrase, as in the other families.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    ''' <summary>
    ''' The fixed message 'CCreditDebitNote Overflow' goes to the base, then the condition is
    ''' stored.
    ''' </summary>
    Public Sub New(ByVal CCreditDebitNoteCondition As String)
        MyBase.New("CCreditDebitNote Overflow")
        m_Condition = CCreditDebitNoteCondition
    End Sub
End Class

#End Region

#Region " CILoyaltyDetail "

''' <summary>
''' Base of the CILoyaltyDetail family. It passes the message through.
''' </summary>
<Serializable()> _
Public Class CILoyaltyDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. Message 'CILoyaltyDetail Not Found', with the condition kept apart.
''' </summary>
<Serializable()> _
Public Class CILoyaltyDetailNotFoundException
    Inherits CILoyaltyDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the kept condition, or the fallback phrase if it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CILoyaltyDetailCondition As String)
        MyBase.New("CILoyaltyDetail Not Found")
        m_Condition = CILoyaltyDetailCondition
    End Sub
End Class

''' <summary>
''' Overflow case for CILoyaltyDetail.
''' </summary>
<Serializable()> _
Public Class CILoyaltyDetailOverflowException
    Inherits CILoyaltyDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CILoyaltyDetailCondition As String)
        MyBase.New("CILoyaltyDetail Overflow")
        m_Condition = CILoyaltyDetailCondition
    End Sub
End Class

#End Region

#Region " CLP4Prod "

''' <summary>
''' Base of the CLP4Prod family, with its not-found, overflow and no-current subclasses below.
''' </summary>
<Serializable()> _
Public Class CLP4ProdException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition text is readable only through FailedCondition.
''' </summary>
<Serializable()> _
Public Class CLP4ProdNotFoundException
    Inherits CLP4ProdException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition of "" and a condition of Nothing give the same fallback result.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CLP4ProdCondition As String)
        MyBase.New("CLP4Prod Not Found")
        m_Condition = CLP4ProdCondition
    End Sub
End Class

''' <summary>
''' Overflow case. OverflowCondition follows the same fallback rule.
''' </summary>
<Serializable()> _
Public Class CLP4ProdOverflowException
    Inherits CLP4ProdException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CLP4ProdCondition As String)
        MyBase.New("CLP4Prod Overflow")
        m_Condition = CLP4ProdCondition
    End Sub
End Class

''' <summary>
''' No argument. The Message is 'No Current CLP4Prod'.
''' </summary>
<Serializable()> _
Public Class NoCurrentCLP4ProdException
    Inherits CLP4ProdException
    Public Sub New()
        MyBase.New("No Current CLP4Prod")
    End Sub
End Class

#End Region

#Region " CLPCard "

''' <summary>
''' Base of the CLPCard family. A Catch on it takes all three CLPCard subclasses.
''' </summary>
<Serializable()> _
Public Class CLPCardException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for CLPCard, with the condition held in m_Condition.
''' </summary>
<Serializable()> _
Public Class CLPCardNotFoundException
    Inherits CLPCardException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback phrase applies only when nothing usable was passed to the constructor.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CLPCardCondition As String)
        MyBase.New("CLPCard Not Found")
        m_Condition = CLPCardCondition
    End Sub
End Class

''' <summary>
''' Overflow case with the message 'CLPCard Overflow'.
''' </summary>
<Serializable()> _
Public Class CLPCardOverflowException
    Inherits CLPCardException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CLPCardCondition As String)
        MyBase.New("CLPCard Overflow")
        m_Condition = CLPCardCondition
    End Sub
End Class

''' <summary>
''' Has a parameterless constructor and no state beyond its fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentCLPCardException
    Inherits CLPCardException
    Public Sub New()
        MyBase.New("No Current CLPCard")
    End Sub
End Class

#End Region

#Region " CLPCardTran "

''' <summary>
''' Base of the CLPCardTran family.
''' </summary>
<Serializable()> _
Public Class CLPCardTranException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The Message never includes the condition.
''' </summary>
<Serializable()> _
Public Class CLPCardTranNotFoundException
    Inherits CLPCardTranException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CLPCardTranCondition As String)
        MyBase.New("CLPCardTran Not Found")
        m_Condition = CLPCardTranCondition
    End Sub
End Class

''' <summary>
''' Overflow case for CLPCardTran.
''' </summary>
<Serializable()> _
Public Class CLPCardTranOverflowException
    Inherits CLPCardTranException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CLPCardTranCondition As String)
        MyBase.New("CLPCardTran Overflow")
        m_Condition = CLPCardTranCondition
    End Sub
End Class

''' <summary>
''' Fixed message 'No Current CLPCardTran'. It takes no argument.
''' </summary>
<Serializable()> _
Public Class NoCurrentCLPCardTranException
    Inherits CLPCardTranException
    Public Sub New()
        MyBase.New("No Current CLPCardTran")
    End Sub
End Class

#End Region

#Region " CPaymentAdjustmentforApproval "

''' <summary>
''' Base of the CPaymentAdjustmentforApproval family. It only forwards its message.
''' </summary>
<Serializable()> _
Public Class CPaymentAdjustmentforApprovalException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition goes to FailedCondition, not into the Message.
''' </summary>
<Serializable()> _
Public Class CPaymentAdjustmentforApprovalNotFoundException
    Inherits CPaymentAdjustmentforApprovalException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: an empty condition reads back as 'Condition not specified in the
            ' exception'.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CPaymentAdjustmentforApprovalCondition As String)
        MyBase.New("CPaymentAdjustmentforApproval Not Found")
        m_Condition = CPaymentAdjustmentforApprovalCondition
    End Sub
End Class

''' <summary>
''' Overflow case, read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class CPaymentAdjustmentforApprovalOverflowException
    Inherits CPaymentAdjustmentforApprovalException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CPaymentAdjustmentforApprovalCondition As String)
        MyBase.New("CPaymentAdjustmentforApproval Overflow")
        m_Condition = CPaymentAdjustmentforApprovalCondition
    End Sub
End Class

#End Region

#Region " CPaymentInformationforApproval "

''' <summary>
''' Base of the CPaymentInformationforApproval family.
''' </summary>
<Serializable()> _
Public Class CPaymentInformationforApprovalException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Message 'CPaymentInformationforApproval Not Found'. The condition is kept apart.
''' </summary>
<Serializable()> _
Public Class CPaymentInformationforApprovalNotFoundException
    Inherits CPaymentInformationforApprovalException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing or empty stored value is replaced by the fallback phrase. Other values
            ' pass through unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CPaymentInformationforApprovalCondition As String)
        MyBase.New("CPaymentInformationforApproval Not Found")
        m_Condition = CPaymentInformationforApprovalCondition
    End Sub
End Class

''' <summary>
''' Overflow case for CPaymentInformationforApproval.
''' </summary>
<Serializable()> _
Public Class CPaymentInformationforApprovalOverflowException
    Inherits CPaymentInformationforApprovalException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CPaymentInformationforApprovalCondition As String)
        MyBase.New("CPaymentInformationforApproval Overflow")
        m_Condition = CPaymentInformationforApprovalCondition
    End Sub
End Class

#End Region

#Region " CPendingChequesforApproval "

''' <summary>
''' Base of the CPendingChequesforApproval family. A Catch on it takes both subclasses.
''' </summary>
<Serializable()> _
Public Class CPendingChequesforApprovalException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The constructor sets the fixed message, then stores the condition.
''' </summary>
<Serializable()> _
Public Class CPendingChequesforApprovalNotFoundException
    Inherits CPendingChequesforApprovalException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CPendingChequesforApprovalCondition As String)
        MyBase.New("CPendingChequesforApproval Not Found")
        m_Condition = CPendingChequesforApprovalCondition
    End Sub
End Class

''' <summary>
''' Overflow case with its own fixed message.
''' </summary>
<Serializable()> _
Public Class CPendingChequesforApprovalOverflowException
    Inherits CPendingChequesforApprovalException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CPendingChequesforApprovalCondition As String)
        MyBase.New("CPendingChequesforApproval Overflow")
        m_Condition = CPendingChequesforApprovalCondition
    End Sub
End Class

#End Region

#Region " CustomerContactDetail "

''' <summary>
''' Base of the CustomerContactDetail family, forwarding its message.
''' </summary>
<Serializable()> _
Public Class CustomerContactDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is reached through FailedCondition.
''' </summary>
<Serializable()> _
Public Class CustomerContactDetailNotFoundException
    Inherits CustomerContactDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and empty conditions both come back as the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CustomerContactDetailCondition As String)
        MyBase.New("CustomerContactDetail Not Found")
        m_Condition = CustomerContactDetailCondition
    End Sub
End Class

''' <summary>
''' Overflow case for CustomerContactDetail.
''' </summary>
<Serializable()> _
Public Class CustomerContactDetailOverflowException
    Inherits CustomerContactDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CustomerContactDetailCondition As String)
        MyBase.New("CustomerContactDetail Overflow")
        m_Condition = CustomerContactDetailCondition
    End Sub
End Class

#End Region

#Region " CustomerInsurancePlanlink "

''' <summary>
''' Base of the CustomerInsurancePlanlink family, which has not-found, overflow and no-current
''' cases.
''' </summary>
<Serializable()> _
Public Class CustomerInsurancePlanlinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is stored apart from the fixed message 'CustomerInsurancePlanlink Not Found'.
''' </summary>
<Serializable()> _
Public Class CustomerInsurancePlanlinkNotFoundException
    Inherits CustomerInsurancePlanlinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Gives the stored condition, or the fallback phrase if it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CustomerInsurancePlanlinkCondition As String)
        MyBase.New("CustomerInsurancePlanlink Not Found")
        m_Condition = CustomerInsurancePlanlinkCondition
    End Sub
End Class

''' <summary>
''' Overflow case, read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class CustomerInsurancePlanlinkOverflowException
    Inherits CustomerInsurancePlanlinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal CustomerInsurancePlanlinkCondition As String)
        MyBase.New("CustomerInsurancePlanlink Overflow")
        m_Condition = CustomerInsurancePlanlinkCondition
    End Sub
End Class

''' <summary>
''' No argument. The Message is 'No Current CustomerInsurancePlanlink'.
''' </summary>
<Serializable()> _
Public Class NoCurrentCustomerInsurancePlanlinkException
    Inherits CustomerInsurancePlanlinkException
    Public Sub New()
        MyBase.New("No Current CustomerInsurancePlanlink")
    End Sub
End Class

#End Region

#Region " DashboardProperties "

''' <summary>
''' Base of the DashboardProperties family.
''' </summary>
<Serializable()> _
Public Class DashboardPropertiesException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. FailedCondition holds the caller's condition.
''' </summary>
<Serializable()> _
Public Class DashboardPropertiesNotFoundException
    Inherits DashboardPropertiesException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback phrase replaces a Nothing or empty condition.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DashboardPropertiesCondition As String)
        MyBase.New("DashboardProperties Not Found")
        m_Condition = DashboardPropertiesCondition
    End Sub
End Class

''' <summary>
''' Overflow case for DashboardProperties.
''' </summary>
<Serializable()> _
Public Class DashboardPropertiesOverflowException
    Inherits DashboardPropertiesException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DashboardPropertiesCondition As String)
        MyBase.New("DashboardProperties Overflow")
        m_Condition = DashboardPropertiesCondition
    End Sub
End Class

#End Region

#Region " DashBoardTransaction "

''' <summary>
''' Base of the DashBoardTransaction family, which is separate from DashboardProperties despite the
''' similar name.
''' </summary>
<Serializable()> _
Public Class DashBoardTransactionException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case with the fixed message 'DashBoardTransaction Not Found'.
''' </summary>
<Serializable()> _
Public Class DashBoardTransactionNotFoundException
    Inherits DashBoardTransactionException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition unchanged unless it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DashBoardTransactionCondition As String)
        MyBase.New("DashBoardTransaction Not Found")
        m_Condition = DashBoardTransactionCondition
    End Sub
End Class

''' <summary>
''' Overflow case for DashBoardTransaction.
''' </summary>
<Serializable()> _
Public Class DashBoardTransactionOverflowException
    Inherits DashBoardTransactionException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DashBoardTransactionCondition As String)
        MyBase.New("DashBoardTransaction Overflow")
        m_Condition = DashBoardTransactionCondition
    End Sub
End Class

#End Region

#Region " Dtrans "

''' <summary>
''' Base of the Dtrans family. It only forwards its message.
''' </summary>
<Serializable()> _
Public Class DtransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is kept in m_Condition.
''' </summary>
<Serializable()> _
Public Class DtransNotFoundException
    Inherits DtransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: DtransNotFoundException(Nothing).FailedCondition returns the fallback
            ' phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DtransCondition As String)
        MyBase.New("Dtrans Not Found")
        m_Condition = DtransCondition
    End Sub
End Class

''' <summary>
''' Overflow case for Dtrans.
''' </summary>
<Serializable()> _
Public Class DtransOverflowException
    Inherits DtransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DtransCondition As String)
        MyBase.New("Dtrans Overflow")
        m_Condition = DtransCondition
    End Sub
End Class

#End Region

#Region " DummyQuotationDetail "

''' <summary>
''' Base of the DummyQuotationDetail family.
''' </summary>
<Serializable()> _
Public Class DummyQuotationDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The message is fixed and the condition is held apart.
''' </summary>
<Serializable()> _
Public Class DummyQuotationDetailNotFoundException
    Inherits DummyQuotationDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing or empty condition is reported as the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DummyQuotationDetailCondition As String)
        MyBase.New("DummyQuotationDetail Not Found")
        m_Condition = DummyQuotationDetailCondition
    End Sub
End Class

''' <summary>
''' Overflow case for DummyQuotationDetail.
''' </summary>
<Serializable()> _
Public Class DummyQuotationDetailOverflowException
    Inherits DummyQuotationDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DummyQuotationDetailCondition As String)
        MyBase.New("DummyQuotationDetail Overflow")
        m_Condition = DummyQuotationDetailCondition
    End Sub
End Class

#End Region

#Region " DummyQuotationHeader "

''' <summary>
''' Base of the DummyQuotationHeader family. It is separate from the detail family above, so each
''' needs its own Catch unless DShopaidException is caught.
''' </summary>
<Serializable()> _
Public Class DummyQuotationHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for DummyQuotationHeader.
''' </summary>
<Serializable()> _
Public Class DummyQuotationHeaderNotFoundException
    Inherits DummyQuotationHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DummyQuotationHeaderCondition As String)
        MyBase.New("DummyQuotationHeader Not Found")
        m_Condition = DummyQuotationHeaderCondition
    End Sub
End Class

''' <summary>
''' Overflow case for DummyQuotationHeader.
''' </summary>
<Serializable()> _
Public Class DummyQuotationHeaderOverflowException
    Inherits DummyQuotationHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal DummyQuotationHeaderCondition As String)
        MyBase.New("DummyQuotationHeader Overflow")
        m_Condition = DummyQuotationHeaderCondition
    End Sub
End Class

#End Region

#Region " ExcelImportTemplate "

''' <summary>
''' Derives from ExcelImportTemplateException, so a handler for that type also takes this exception
''' and the two below.
''' </summary>
<Serializable()> _
Public Class ExcelImportTemplateNotFoundException
    Inherits ExcelImportTemplateException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing or empty condition gives the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExcelImportTemplateCondition As String)
        MyBase.New("ExcelImportTemplate Not Found")
        m_Condition = ExcelImportTemplateCondition
    End Sub
End Class

''' <summary>
''' Overflow case. Its condition is read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ExcelImportTemplateOverflowException
    Inherits ExcelImportTemplateException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExcelImportTemplateCondition As String)
        MyBase.New("ExcelImportTemplate Overflow")
        m_Condition = ExcelImportTemplateCondition
    End Sub
End Class

''' <summary>
''' No argument. The Message is 'No Current ExcelImportTemplate'.
''' </summary>
<Serializable()> _
Public Class NoCurrentExcelImportTemplateException
    Inherits ExcelImportTemplateException
    Public Sub New()
        MyBase.New("No Current ExcelImportTemplate")
    End Sub
End Class

#End Region

#Region " ExciseDuty "

''' <summary>
''' Base of the ExciseDuty family, forwarding its message.
''' </summary>
<Serializable()> _
Public Class ExciseDutyException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is available only through FailedCondition.
''' </summary>
<Serializable()> _
Public Class ExciseDutyNotFoundException
    Inherits ExciseDutyException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: an empty condition reads back as 'Condition not specified in the
            ' exception'.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExciseDutyCondition As String)
        MyBase.New("ExciseDuty Not Found")
        m_Condition = ExciseDutyCondition
    End Sub
End Class

''' <summary>
''' Overflow case for ExciseDuty.
''' </summary>
<Serializable()> _
Public Class ExciseDutyOverflowException
    Inherits ExciseDutyException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExciseDutyCondition As String)
        MyBase.New("ExciseDuty Overflow")
        m_Condition = ExciseDutyCondition
    End Sub
End Class

''' <summary>
''' Fixed message, no state.
''' </summary>
<Serializable()> _
Public Class NoCurrentExciseDutyException
    Inherits ExciseDutyException
    Public Sub New()
        MyBase.New("No Current ExciseDuty")
    End Sub
End Class

#End Region

#Region " ExpiryBatch "

''' <summary>
''' Base of the ExpiryBatch family.
''' </summary>
<Serializable()> _
Public Class ExpiryBatchException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case with the condition kept apart from the message.
''' </summary>
<Serializable()> _
Public Class ExpiryBatchNotFoundException
    Inherits ExpiryBatchException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExpiryBatchCondition As String)
        MyBase.New("ExpiryBatch Not Found")
        m_Condition = ExpiryBatchCondition
    End Sub
End Class

''' <summary>
''' Overflow case for ExpiryBatch.
''' </summary>
<Serializable()> _
Public Class ExpiryBatchOverflowException
    Inherits ExpiryBatchException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExpiryBatchCondition As String)
        MyBase.New("ExpiryBatch Overflow")
        m_Condition = ExpiryBatchCondition
    End Sub
End Class

''' <summary>
''' Parameterless. The Message is 'No Current ExpiryBatch'.
''' </summary>
<Serializable()> _
Public Class NoCurrentExpiryBatchException
    Inherits ExpiryBatchException
    Public Sub New()
        MyBase.New("No Current ExpiryBatch")
    End Sub
End Class

#End Region

#Region " ExpiryReplacementItem "

''' <summary>
''' Base of the ExpiryReplacementItem family.
''' </summary>
<Serializable()> _
Public Class ExpiryReplacementItemException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. FailedCondition holds the caller's text.
''' </summary>
<Serializable()> _
Public Class ExpiryReplacementItemNotFoundException
    Inherits ExpiryReplacementItemException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and empty both yield the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExpiryReplacementItemCondition As String)
        MyBase.New("ExpiryReplacementItem Not Found")
        m_Condition = ExpiryReplacementItemCondition
    End Sub
End Class

''' <summary>
''' Overflow case for ExpiryReplacementItem.
''' </summary>
<Serializable()> _
Public Class ExpiryReplacementItemOverflowException
    Inherits ExpiryReplacementItemException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExpiryReplacementItemCondition As String)
        MyBase.New("ExpiryReplacementItem Overflow")
        m_Condition = ExpiryReplacementItemCondition
    End Sub
End Class

''' <summary>
''' No argument, fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentExpiryReplacementItemException
    Inherits ExpiryReplacementItemException
    Public Sub New()
        MyBase.New("No Current ExpiryReplacementItem")
    End Sub
End Class

#End Region

#Region " ExportImportLog "

''' <summary>
''' Base of the ExportImportLog family.
''' </summary>
<Serializable()> _
Public Class ExportImportLogException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is stored after the base call.
''' </summary>
<Serializable()> _
Public Class ExportImportLogNotFoundException
    Inherits ExportImportLogException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition as given unless it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExportImportLogCondition As String)
        MyBase.New("ExportImportLog Not Found")
        m_Condition = ExportImportLogCondition
    End Sub
End Class

''' <summary>
''' Overflow case for ExportImportLog.
''' </summary>
<Serializable()> _
Public Class ExportImportLogOverflowException
    Inherits ExportImportLogException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ExportImportLogCondition As String)
        MyBase.New("ExportImportLog Overflow")
        m_Condition = ExportImportLogCondition
    End Sub
End Class

''' <summary>
''' No argument. The Message is 'No Current ExportImportLog'.
''' </summary>
<Serializable()> _
Public Class NoCurrentExportImportLogException
    Inherits ExportImportLogException
    Public Sub New()
        MyBase.New("No Current ExportImportLog")
    End Sub
End Class

#End Region

#Region " Extend_CCLimit "

''' <summary>
''' Base of the Extend_CCLimit family. The underscore is part of every type name and message in this
''' family.
''' </summary>
<Serializable()> _
Public Class Extend_CCLimitException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The message reads 'Extend_CCLimit Not Found'.
''' </summary>
<Serializable()> _
Public Class Extend_CCLimitNotFoundException
    Inherits Extend_CCLimitException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback phrase replaces a Nothing or empty condition.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Extend_CCLimitCondition As String)
        MyBase.New("Extend_CCLimit Not Found")
        m_Condition = Extend_CCLimitCondition
    End Sub
End Class

''' <summary>
''' Overflow case for Extend_CCLimit.
''' </summary>
<Serializable()> _
Public Class Extend_CCLimitOverflowException
    Inherits Extend_CCLimitException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Extend_CCLimitCondition As String)
        MyBase.New("Extend_CCLimit Overflow")
        m_Condition = Extend_CCLimitCondition
    End Sub
End Class

''' <summary>
''' No argument, fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentExtend_CCLimitException
    Inherits Extend_CCLimitException
    Public Sub New()
        MyBase.New("No Current Extend_CCLimit")
    End Sub
End Class

#End Region

#Region " FAChequeDetail "

''' <summary>
''' Base of the FAChequeDetail family.
''' </summary>
<Serializable()> _
Public Class FAChequeDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is reached through FailedCondition.
''' </summary>
<Serializable()> _
Public Class FAChequeDetailNotFoundException
    Inherits FAChequeDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: FAChequeDetailNotFoundException(Nothing) reports the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAChequeDetailCondition As String)
        MyBase.New("FAChequeDetail Not Found")
        m_Condition = FAChequeDetailCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FAChequeDetail.
''' </summary>
<Serializable()> _
Public Class FAChequeDetailOverflowException
    Inherits FAChequeDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAChequeDetailCondition As String)
        MyBase.New("FAChequeDetail Overflow")
        m_Condition = FAChequeDetailCondition
    End Sub
End Class

''' <summary>
''' Parameterless, with a fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAChequeDetailException
    Inherits FAChequeDetailException
    Public Sub New()
        MyBase.New("No Current FAChequeDetail")
    End Sub
End Class

#End Region

#Region " FACostAllocationTrans "

''' <summary>
''' Base of the FACostAllocationTrans family.
''' </summary>
<Serializable()> _
Public Class FACostAllocationTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is held in m_Condition.
''' </summary>
<Serializable()> _
Public Class FACostAllocationTransNotFoundException
    Inherits FACostAllocationTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostAllocationTransCondition As String)
        MyBase.New("FACostAllocationTrans Not Found")
        m_Condition = FACostAllocationTransCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FACostAllocationTrans.
''' </summary>
<Serializable()> _
Public Class FACostAllocationTransOverflowException
    Inherits FACostAllocationTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostAllocationTransCondition As String)
        MyBase.New("FACostAllocationTrans Overflow")
        m_Condition = FACostAllocationTransCondition
    End Sub
End Class

#End Region

#Region " FACostCategory "

''' <summary>
''' Base of the FACostCategory family. It is separate from FACostCategoryTrans and
''' FALinkedCostCategory, which have their own bases.
''' </summary>
<Serializable()> _
Public Class FACostCategoryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for FACostCategory.
''' </summary>
<Serializable()> _
Public Class FACostCategoryNotFoundException
    Inherits FACostCategoryException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing or empty condition gives the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostCategoryCondition As String)
        MyBase.New("FACostCategory Not Found")
        m_Condition = FACostCategoryCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FACostCategory.
''' </summary>
<Serializable()> _
Public Class FACostCategoryOverflowException
    Inherits FACostCategoryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostCategoryCondition As String)
        MyBase.New("FACostCategory Overflow")
        m_Condition = FACostCategoryCondition
    End Sub
End Class

#End Region

#Region " FACostCategoryTrans "

''' <summary>
''' Base of the FACostCategoryTrans family.
''' </summary>
<Serializable()> _
Public Class FACostCategoryTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case with the fixed message 'FACostCategoryTrans Not Found'.
''' </summary>
<Serializable()> _
Public Class FACostCategoryTransNotFoundException
    Inherits FACostCategoryTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored text unless it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostCategoryTransCondition As String)
        MyBase.New("FACostCategoryTrans Not Found")
        m_Condition = FACostCategoryTransCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FACostCategoryTrans.
''' </summary>
<Serializable()> _
Public Class FACostCategoryTransOverflowException
    Inherits FACostCategoryTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostCategoryTransCondition As String)
        MyBase.New("FACostCategoryTrans Overflow")
        m_Condition = FACostCategoryTransCondition
    End Sub
End Class

#End Region

#Region " FACostCentre "

''' <summary>
''' Base of the FACostCentre family.
''' </summary>
<Serializable()> _
Public Class FACostCentreException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is kept apart from the message.
''' </summary>
<Serializable()> _
Public Class FACostCentreNotFoundException
    Inherits FACostCentreException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback phrase stands in for a Nothing or empty condition.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostCentreCondition As String)
        MyBase.New("FACostCentre Not Found")
        m_Condition = FACostCentreCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FACostCentre.
''' </summary>
<Serializable()> _
Public Class FACostCentreOverflowException
    Inherits FACostCentreException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostCentreCondition As String)
        MyBase.New("FACostCentre Overflow")
        m_Condition = FACostCentreCondition
    End Sub
End Class

#End Region

#Region " FACostCentreTrans "

''' <summary>
''' Base of the FACostCentreTrans family.
''' </summary>
<Serializable()> _
Public Class FACostCentreTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. FailedCondition exposes the caller's condition.
''' </summary>
<Serializable()> _
Public Class FACostCentreTransNotFoundException
    Inherits FACostCentreTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: an empty condition returns 'Condition not specified in the exception'.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostCentreTransCondition As String)
        MyBase.New("FACostCentreTrans Not Found")
        m_Condition = FACostCentreTransCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FACostCentreTrans.
''' </summary>
<Serializable()> _
Public Class FACostCentreTransOverflowException
    Inherits FACostCentreTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FACostCentreTransCondition As String)
        MyBase.New("FACostCentreTrans Overflow")
        m_Condition = FACostCentreTransCondition
    End Sub
End Class

#End Region

#Region " FAGroup "

''' <summary>
''' Base of the FAGroup family. A Catch on FAGroupException does not take FAGroupMaster errors,
''' which derive from their own base.
''' </summary>
<Serializable()> _
Public Class FAGroupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for FAGroup.
''' </summary>
<Serializable()> _
Public Class FAGroupNotFoundException
    Inherits FAGroupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAGroupCondition As String)
        MyBase.New("FAGroup Not Found")
        m_Condition = FAGroupCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FAGroup.
''' </summary>
<Serializable()> _
Public Class FAGroupOverflowException
    Inherits FAGroupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAGroupCondition As String)
        MyBase.New("FAGroup Overflow")
        m_Condition = FAGroupCondition
    End Sub
End Class

''' <summary>
''' No argument. The Message is 'No Current FAGroup'.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAGroupException
    Inherits FAGroupException
    Public Sub New()
        MyBase.New("No Current FAGroup")
    End Sub
End Class

#End Region

#Region " FAGroupMaster "

''' <summary>
''' Base of the FAGroupMaster family.
''' </summary>
<Serializable()> _
Public Class FAGroupMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case with the condition kept in m_Condition.
''' </summary>
<Serializable()> _
Public Class FAGroupMasterNotFoundException
    Inherits FAGroupMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and empty both give the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAGroupMasterCondition As String)
        MyBase.New("FAGroupMaster Not Found")
        m_Condition = FAGroupMasterCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FAGroupMaster.
''' </summary>
<Serializable()> _
Public Class FAGroupMasterOverflowException
    Inherits FAGroupMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAGroupMasterCondition As String)
        MyBase.New("FAGroupMaster Overflow")
        m_Condition = FAGroupMasterCondition
    End Sub
End Class

''' <summary>
''' Parameterless, with a fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAGroupMasterException
    Inherits FAGroupMasterException
    Public Sub New()
        MyBase.New("No Current FAGroupMaster")
    End Sub
End Class

#End Region

#Region " FaLedger "

''' <summary>
''' Base of the FaLedger family. Type names are case-insensitive in Visual Basic, but FaLedger and
''' FALedgerMaster are still distinct names, so the two families do not clash.
''' </summary>
<Serializable()> _
Public Class FaLedgerException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for FaLedger.
''' </summary>
<Serializable()> _
Public Class FaLedgerNotFoundException
    Inherits FaLedgerException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FaLedgerCondition As String)
        MyBase.New("FaLedger Not Found")
        m_Condition = FaLedgerCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FaLedger.
''' </summary>
<Serializable()> _
Public Class FaLedgerOverflowException
    Inherits FaLedgerException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FaLedgerCondition As String)
        MyBase.New("FaLedger Overflow")
        m_Condition = FaLedgerCondition
    End Sub
End Class

''' <summary>
''' No argument. The Message is 'No Current FaLedger'.
''' </summary>
<Serializable()> _
Public Class NoCurrentFaLedgerException
    Inherits FaLedgerException
    Public Sub New()
        MyBase.New("No Current FaLedger")
    End Sub
End Class

#End Region

#Region " FALedgerMaster "

''' <summary>
''' Base of the FALedgerMaster family.
''' </summary>
<Serializable()> _
Public Class FALedgerMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is available through FailedCondition.
''' </summary>
<Serializable()> _
Public Class FALedgerMasterNotFoundException
    Inherits FALedgerMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing or empty condition is reported as the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALedgerMasterCondition As String)
        MyBase.New("FALedgerMaster Not Found")
        m_Condition = FALedgerMasterCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FALedgerMaster.
''' </summary>
<Serializable()> _
Public Class FALedgerMasterOverflowException
    Inherits FALedgerMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALedgerMasterCondition As String)
        MyBase.New("FALedgerMaster Overflow")
        m_Condition = FALedgerMasterCondition
    End Sub
End Class

''' <summary>
''' No argument, fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFALedgerMasterException
    Inherits FALedgerMasterException
    Public Sub New()
        MyBase.New("No Current FALedgerMaster")
    End Sub
End Class

#End Region

#Region " FALinkedCostCategory "

''' <summary>
''' Base of the FALinkedCostCategory family.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCategoryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case with the condition stored apart.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCategoryNotFoundException
    Inherits FALinkedCostCategoryException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition unless it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedCostCategoryCondition As String)
        MyBase.New("FALinkedCostCategory Not Found")
        m_Condition = FALinkedCostCategoryCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FALinkedCostCategory.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCategoryOverflowException
    Inherits FALinkedCostCategoryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedCostCategoryCondition As String)
        MyBase.New("FALinkedCostCategory Overflow")
        m_Condition = FALinkedCostCategoryCondition
    End Sub
End Class

#End Region

#Region " FALinkedCostCategoryTrans "

''' <summary>
''' Base of the FALinkedCostCategoryTrans family.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCategoryTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. FailedCondition holds the caller's text.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCategoryTransNotFoundException
    Inherits FALinkedCostCategoryTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: FALinkedCostCategoryTransNotFoundException(Nothing) gives the fallback
            ' phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedCostCategoryTransCondition As String)
        MyBase.New("FALinkedCostCategoryTrans Not Found")
        m_Condition = FALinkedCostCategoryTransCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FALinkedCostCategoryTrans.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCategoryTransOverflowException
    Inherits FALinkedCostCategoryTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedCostCategoryTransCondition As String)
        MyBase.New("FALinkedCostCategoryTrans Overflow")
        m_Condition = FALinkedCostCategoryTransCondition
    End Sub
End Class

#End Region

#Region " FALinkedCostCentre "

''' <summary>
''' Base of the FALinkedCostCentre family.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCentreException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for FALinkedCostCentre.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCentreNotFoundException
    Inherits FALinkedCostCentreException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback phrase replaces a Nothing or empty condition.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedCostCentreCondition As String)
        MyBase.New("FALinkedCostCentre Not Found")
        m_Condition = FALinkedCostCentreCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FALinkedCostCentre.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCentreOverflowException
    Inherits FALinkedCostCentreException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedCostCentreCondition As String)
        MyBase.New("FALinkedCostCentre Overflow")
        m_Condition = FALinkedCostCentreCondition
    End Sub
End Class

#End Region

#Region " FALinkedCostCentreTrans "

''' <summary>
''' Base of the FALinkedCostCentreTrans family.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCentreTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is kept in m_Condition.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCentreTransNotFoundException
    Inherits FALinkedCostCentreTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedCostCentreTransCondition As String)
        MyBase.New("FALinkedCostCentreTrans Not Found")
        m_Condition = FALinkedCostCentreTransCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FALinkedCostCentreTrans.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCentreTransOverflowException
    Inherits FALinkedCostCentreTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedCostCentreTransCondition As String)
        MyBase.New("FALinkedCostCentreTrans Overflow")
        m_Condition = FALinkedCostCentreTransCondition
    End Sub
End Class

#End Region

#Region " FALinkedLedger "

''' <summary>
''' Base of the FALinkedLedger family.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The message reads 'FALinkedLedger Not Found'.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerNotFoundException
    Inherits FALinkedLedgerException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and empty both yield the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedLedgerCondition As String)
        MyBase.New("FALinkedLedger Not Found")
        m_Condition = FALinkedLedgerCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FALinkedLedger.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerOverflowException
    Inherits FALinkedLedgerException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedLedgerCondition As String)
        MyBase.New("FALinkedLedger Overflow")
        m_Condition = FALinkedLedgerCondition
    End Sub
End Class

''' <summary>
''' No argument, fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFALinkedLedgerException
    Inherits FALinkedLedgerException
    Public Sub New()
        MyBase.New("No Current FALinkedLedger")
    End Sub
End Class

#End Region

#Region " FALinkedLedgerMaster "

''' <summary>
''' Base of the FALinkedLedgerMaster family.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for FALinkedLedgerMaster.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerMasterNotFoundException
    Inherits FALinkedLedgerMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored text unless it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedLedgerMasterCondition As String)
        MyBase.New("FALinkedLedgerMaster Not Found")
        m_Condition = FALinkedLedgerMasterCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FALinkedLedgerMaster.
''' </summary>
<Serializable()> _
Public Class FALinkedLedgerMasterOverflowException
    Inherits FALinkedLedgerMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FALinkedLedgerMasterCondition As String)
        MyBase.New("FALinkedLedgerMaster Overflow")
        m_Condition = FALinkedLedgerMasterCondition
    End Sub
End Class

''' <summary>
''' Parameterless, with a fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFALinkedLedgerMasterException
    Inherits FALinkedLedgerMasterException
    Public Sub New()
        MyBase.New("No Current FALinkedLedgerMaster")
    End Sub
End Class

#End Region

#Region " FAVoucher "

''' <summary>
''' Base of the FAVoucher family. A Catch on it does not take the FAVoucherHeader, FAVoucherMaster
''' or FAVoucherTrans families.
''' </summary>
<Serializable()> _
Public Class FAVoucherException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for FAVoucher.
''' </summary>
<Serializable()> _
Public Class FAVoucherNotFoundException
    Inherits FAVoucherException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: an empty condition returns 'Condition not specified in the exception'.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAVoucherCondition As String)
        MyBase.New("FAVoucher Not Found")
        m_Condition = FAVoucherCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FAVoucher.
''' </summary>
<Serializable()> _
Public Class FAVoucherOverflowException
    Inherits FAVoucherException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAVoucherCondition As String)
        MyBase.New("FAVoucher Overflow")
        m_Condition = FAVoucherCondition
    End Sub
End Class

''' <summary>
''' No argument. The Message is 'No Current FAVoucher'.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAVoucherException
    Inherits FAVoucherException
    Public Sub New()
        MyBase.New("No Current FAVoucher")
    End Sub
End Class

#End Region

#Region " FAVoucherHeader "

''' <summary>
''' Base of the FAVoucherHeader family.
''' </summary>
<Serializable()> _
Public Class FAVoucherHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is kept apart from the message.
''' </summary>
<Serializable()> _
Public Class FAVoucherHeaderNotFoundException
    Inherits FAVoucherHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the condition, or the fallback phrase when it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAVoucherHeaderCondition As String)
        MyBase.New("FAVoucherHeader Not Found")
        m_Condition = FAVoucherHeaderCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FAVoucherHeader.
''' </summary>
<Serializable()> _
Public Class FAVoucherHeaderOverflowException
    Inherits FAVoucherHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAVoucherHeaderCondition As String)
        MyBase.New("FAVoucherHeader Overflow")
        m_Condition = FAVoucherHeaderCondition
    End Sub
End Class

''' <summary>
''' No argument, fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAVoucherHeaderException
    Inherits FAVoucherHeaderException
    Public Sub New()
        MyBase.New("No Current FAVoucherHeader")
    End Sub
End Class

#End Region

#Region " FAVoucherMaster "

''' <summary>
''' Base of the FAVoucherMaster family.
''' </summary>
<Serializable()> _
Public Class FAVoucherMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. FailedCondition holds the caller's condition.
''' </summary>
<Serializable()> _
Public Class FAVoucherMasterNotFoundException
    Inherits FAVoucherMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing or empty condition gives the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAVoucherMasterCondition As String)
        MyBase.New("FAVoucherMaster Not Found")
        m_Condition = FAVoucherMasterCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FAVoucherMaster.
''' </summary>
<Serializable()> _
Public Class FAVoucherMasterOverflowException
    Inherits FAVoucherMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAVoucherMasterCondition As String)
        MyBase.New("FAVoucherMaster Overflow")
        m_Condition = FAVoucherMasterCondition
    End Sub
End Class

''' <summary>
''' Parameterless, with a fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAVoucherMasterException
    Inherits FAVoucherMasterException
    Public Sub New()
        MyBase.New("No Current FAVoucherMaster")
    End Sub
End Class

#End Region

#Region " FAVoucherTrans "

''' <summary>
''' Base of the FAVoucherTrans family.
''' </summary>
<Serializable()> _
Public Class FAVoucherTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case for FAVoucherTrans.
''' </summary>
<Serializable()> _
Public Class FAVoucherTransNotFoundException
    Inherits FAVoucherTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition unless it is Nothing or empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAVoucherTransCondition As String)
        MyBase.New("FAVoucherTrans Not Found")
        m_Condition = FAVoucherTransCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FAVoucherTrans.
''' </summary>
<Serializable()> _
Public Class FAVoucherTransOverflowException
    Inherits FAVoucherTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FAVoucherTransCondition As String)
        MyBase.New("FAVoucherTrans Overflow")
        m_Condition = FAVoucherTransCondition
    End Sub
End Class

''' <summary>
''' No argument. The Message is 'No Current FAVoucherTrans'.
''' </summary>
<Serializable()> _
Public Class NoCurrentFAVoucherTransException
    Inherits FAVoucherTransException
    Public Sub New()
        MyBase.New("No Current FAVoucherTrans")
    End Sub
End Class

#End Region

#Region " FileType "

''' <summary>
''' Base of the FileType family.
''' </summary>
<Serializable()> _
Public Class FileTypeException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The condition is stored after the fixed message is set.
''' </summary>
<Serializable()> _
Public Class FileTypeNotFoundException
    Inherits FileTypeException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and empty both give the fallback phrase.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FileTypeCondition As String)
        MyBase.New("FileType Not Found")
        m_Condition = FileTypeCondition
    End Sub
End Class

''' <summary>
''' Overflow case for FileType.
''' </summary>
<Serializable()> _
Public Class FileTypeOverflowException
    Inherits FileTypeException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FileTypeCondition As String)
        MyBase.New("FileType Overflow")
        m_Condition = FileTypeCondition
    End Sub
End Class

''' <summary>
''' No argument, fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentFileTypeException
    Inherits FileTypeException
    Public Sub New()
        MyBase.New("No Current FileType")
    End Sub
End Class

#End Region

#Region " FreeScheme "

''' <summary>
''' Base of the FreeScheme family. A Catch on it takes its three subclasses.
''' </summary>
<Serializable()> _
Public Class FreeSchemeException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not-found case. The message reads 'FreeScheme Not Found' and the condition is kept in
''' m_Condition.
''' </summary>
<Serializable()> _
Public Class FreeSchemeNotFoundException
    Inherits FreeSchemeException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: FreeSchemeNotFoundException(Nothing).FailedCondition returns 'Condition not
            ' specified in the exception'.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FreeSchemeCondition As String)
        MyBase.New("FreeScheme Not Found")
        m_Condition = FreeSchemeCondition
    End Sub
End Class

''' <summary>
''' Overflow case. OverflowCondition follows the same fallback rule.
''' </summary>
<Serializable()> _
Public Class FreeSchemeOverflowException
    Inherits FreeSchemeException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal FreeSchemeCondition As String)
        MyBase.New("FreeScheme Overflow")
        m_Condition = FreeSchemeCondition
    End Sub
End Class

''' <summary>
''' Parameterless. The Message is 'No Current FreeScheme' and no other state is kept.
''' </summary>
<Serializable()> _
Public Class NoCurrentFreeSchemeException
    Inherits FreeSchemeException
    Public Sub New()
        MyBase.New("No Current FreeScheme")
    End Sub
End Class

#End Region

