' Defines exception types for a set of data entities, all rooted at DShopaidException. Most entity
' regions declare four types: a per-entity base exception that forwards a message, a "no current"
' exception with a fixed message, and "not found" and "overflow" exceptions that also keep a
' condition string from the caller. Because of this inheritance, catching the per-entity base
' exception handles that entity's more specific exceptions, and catching DShopaidException handles
' all of them. The message of each specific type is fixed, so the caller's text travels separately
' in FailedCondition or OverflowCondition. Both properties return a placeholder sentence when the
' condition is Nothing or empty.
Imports Microsoft.VisualBasic
#Region "RecipeHeader"
''' <summary>
''' Raised when a RecipeHeader lookup matches nothing. It derives from RecipeHeaderException, so a
''' handler for that type or for DShopaidException also receives it.
''' </summary>
<Serializable()> _
Public Class RecipeHeaderNotFoundException
    Inherits RecipeHeaderException
    ''' <summary>
    ''' Holds the condition text passed to the constructor. Nothing else in the class writes it, so
    ''' it keeps the value given when the exception was created.
    ''' </summary>
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' In Visual Basic, comparing Nothing with "" using = returns True. Both a Nothing and
            ' an empty condition therefore take the placeholder branch rather than returning a
            ' blank or null value.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The base message is always "RecipeHeader Not Found", and the caller's condition is kept
    ''' separately. For example, New RecipeHeaderNotFoundException("ID = 7") has that message and a
    ''' FailedCondition of "ID = 7".
    ''' </summary>
    Public Sub New(ByVal RecipeHeaderCondition As String)
        MyBase.New("RecipeHeader Not Found")
        m_Condition = RecipeHeaderCondition
    End Sub
End Class
''' <summary>
''' Overflow counterpart of the not-found type. It has the same shape, but exposes the condition as
''' OverflowCondition and passes "RecipeHeader Overflow" as the message.
''' </summary>
<Serializable()> _
Public Class RecipeHeaderOverflowException
    Inherits RecipeHeaderException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Follows the same Nothing-or-empty rule as the not-found getter. New
            ' RecipeHeaderOverflowException("") returns the placeholder sentence from
            ' OverflowCondition.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The constructor only records text and checks no counts or limits. What counts as an overflow
    ''' is decided where the exception is thrown.
    ''' </summary>
    Public Sub New(ByVal RecipeHeaderCondition As String)
        MyBase.New("RecipeHeader Overflow")
        m_Condition = RecipeHeaderCondition
    End Sub
End Class
#End Region ' RecipeHeader
#Region "RegionalManager"
''' <summary>
''' Has no condition field. The constructor takes no arguments and always produces "No Current
''' RegionalManager", so the type alone identifies the case.
''' </summary>
<Serializable()> _
Public Class NoCurrentRegionalManagerException
    Inherits RegionalManagerException

    Public Sub New()
        MyBase.New("No Current RegionalManager")
    End Sub
End Class
''' <summary>
''' Shared base for the RegionalManager exceptions. Its constructor only forwards the message to
''' DShopaidException, so each subclass supplies its own fixed text. Declaration order doesn't
''' matter to the compiler, which is why NoCurrentRegionalManagerException can inherit from this
''' type even though it is declared first.
''' </summary>
<Serializable()> _
Public Class RegionalManagerException
    Inherits DShopaidException

    ''' <summary>
    ''' This constructor is public, so code can also throw the base type directly with any message
    ''' text.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
''' <summary>
''' Place a Catch for this type before a Catch for RegionalManagerException. Catch clauses are
''' tested in order, so the base clause would otherwise take it first.
''' </summary>
<Serializable()> _
Public Class RegionalManagerNotFoundException
    Inherits RegionalManagerException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example of the placeholder branch: New
            ' RegionalManagerNotFoundException(Nothing).FailedCondition returns "Condition not
            ' specified in the exception".
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal RegionalManagerCondition As String)
        MyBase.New("RegionalManager Not Found")
        m_Condition = RegionalManagerCondition
    End Sub
End Class
''' <summary>
''' Carries its condition under OverflowCondition rather than FailedCondition. Handlers that read
''' the condition must test for the specific type before using the property.
''' </summary>
<Serializable()> _
Public Class RegionalManagerOverflowException
    Inherits RegionalManagerException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the argument unchanged. The fixed message and the stored condition are independent,
    ''' so the condition never appears in the base message text.
    ''' </summary>
    Public Sub New(ByVal RegionalManagerCondition As String)
        MyBase.New("RegionalManager Overflow")
        m_Condition = RegionalManagerCondition
    End Sub
End Class
#End Region ' RegionalManager
#Region "RejectedBatch"
''' <summary>
''' Fixed-message exception for the "no current" RejectedBatch case. Unlike
''' RejectedBatchNotFoundException, it carries no condition text.
''' </summary>
<Serializable()> _
Public Class NoCurrentRejectedBatchException
    Inherits RejectedBatchException

    Public Sub New()
        MyBase.New("No Current RejectedBatch")
    End Sub
End Class
''' <summary>
''' Root of the RejectedBatch exceptions. A single Catch ex As RejectedBatchException handles the
''' no-current, not-found and overflow cases together.
''' </summary>
<Serializable()> _
Public Class RejectedBatchException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class RejectedBatchNotFoundException
    Inherits RejectedBatchException
    ''' <summary>
    ''' Private, with only a getter exposed, so callers can read the condition but cannot replace it
    ''' after construction.
    ''' </summary>
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The argument goes into m_Condition without trimming or checks. A condition of " " is
    ''' returned as-is, because only an exact empty string or Nothing triggers the placeholder.
    ''' </summary>
    Public Sub New(ByVal RejectedBatchCondition As String)
        MyBase.New("RejectedBatch Not Found")
        m_Condition = RejectedBatchCondition
    End Sub
End Class
<Serializable()> _
Public Class RejectedBatchOverflowException
    Inherits RejectedBatchException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the not-found constructor, but the base message is "RejectedBatch Overflow"
    ''' and the text is read back through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal RejectedBatchCondition As String)
        MyBase.New("RejectedBatch Overflow")
        m_Condition = RejectedBatchCondition
    End Sub
End Class
#End Region ' RejectedBatch
#Region "ReminderMsg"
''' <summary>
''' Signals the "no current" ReminderMsg case with the fixed message "No Current ReminderMsg". No
''' extra data is attached.
''' </summary>
<Serializable()> _
Public Class NoCurrentReminderMsgException
    Inherits ReminderMsgException

    Public Sub New()
        MyBase.New("No Current ReminderMsg")
    End Sub
End Class
''' <summary>
''' Inherits DShopaidException directly, which places every ReminderMsg exception under the common
''' root used by the other entity regions.
''' </summary>
<Serializable()> _
Public Class ReminderMsgException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReminderMsgNotFoundException
    Inherits ReminderMsgException
    Private m_Condition As String
    ''' <summary>
    ''' The getter runs on each read and never stores the placeholder. m_Condition itself stays
    ''' Nothing or empty in that case.
    ''' </summary>
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New ReminderMsgNotFoundException("Code = 'X'") yields the message "ReminderMsg Not
    ''' Found" and a FailedCondition of "Code = 'X'".
    ''' </summary>
    Public Sub New(ByVal ReminderMsgCondition As String)
        MyBase.New("ReminderMsg Not Found")
        m_Condition = ReminderMsgCondition
    End Sub
End Class
<Serializable()> _
Public Class ReminderMsgOverflowException
    Inherits ReminderMsgException
    Private m_Condition As String
    ''' <summary>
    ''' Returns the stored condition, or the placeholder sentence when it is Nothing or an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal ReminderMsgCondition As String)
        MyBase.New("ReminderMsg Overflow")
        m_Condition = ReminderMsgCondition
    End Sub
End Class
#End Region ' ReminderMsg
#Region "RepackDetail"
''' <summary>
''' Thrown without arguments. The message is always "No Current RepackDetail".
''' </summary>
<Serializable()> _
Public Class NoCurrentRepackDetailException
    Inherits RepackDetailException

    Public Sub New()
        MyBase.New("No Current RepackDetail")
    End Sub
End Class
''' <summary>
''' Per-entity base for RepackDetail. Its single constructor requires a message, so subclasses must
''' call MyBase.New with their own text.
''' </summary>
<Serializable()> _
Public Class RepackDetailException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class RepackDetailNotFoundException
    Inherits RepackDetailException
    ''' <summary>
    ''' Set once in the constructor below. It is the only state this class adds beyond what
    ''' DShopaidException holds.
    ''' </summary>
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both take this branch because of Visual Basic string equality. Any
            ' other value, including whitespace, is returned unchanged.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal RepackDetailCondition As String)
        MyBase.New("RepackDetail Not Found")
        m_Condition = RepackDetailCondition
    End Sub
End Class
<Serializable()> _
Public Class RepackDetailOverflowException
    Inherits RepackDetailException
    ''' <summary>
    ''' Holds the overflow condition. It is read only through OverflowCondition, where an empty
    ''' value maps to the placeholder sentence.
    ''' </summary>
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Calls MyBase.New before storing the condition. The base message "RepackDetail Overflow" is
    ''' therefore fixed before the field holds anything.
    ''' </summary>
    Public Sub New(ByVal RepackDetailCondition As String)
        MyBase.New("RepackDetail Overflow")
        m_Condition = RepackDetailCondition
    End Sub
End Class
#End Region ' RepackDetail
#Region "RepackMaster"
''' <summary>
''' Fixed-message exception, "No Current RepackMaster". It derives from RepackMasterException, so
''' handlers for that base also receive it.
''' </summary>
<Serializable()> _
Public Class NoCurrentRepackMasterException
    Inherits RepackMasterException

    Public Sub New()
        MyBase.New("No Current RepackMaster")
    End Sub
End Class
''' <summary>
''' Base for the three RepackMaster exceptions. It only forwards the message up the chain to
''' DShopaidException.
''' </summary>
<Serializable()> _
Public Class RepackMasterException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class RepackMasterNotFoundException
    Inherits RepackMasterException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: a condition of "" makes FailedCondition return "Condition not specified in
            ' the exception" rather than an empty string.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The condition is kept apart from the message, so code that logs only the message loses it
    ''' unless it reads FailedCondition.
    ''' </summary>
    Public Sub New(ByVal RepackMasterCondition As String)
        MyBase.New("RepackMaster Not Found")
        m_Condition = RepackMasterCondition
    End Sub
End Class
<Serializable()> _
Public Class RepackMasterOverflowException
    Inherits RepackMasterException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Uses the same placeholder rule as the not-found getter, keyed on the overflow
            ' condition string.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal RepackMasterCondition As String)
        MyBase.New("RepackMaster Overflow")
        m_Condition = RepackMasterCondition
    End Sub
End Class
#End Region ' RepackMaster
#Region "ReportAction"
''' <summary>
''' Takes no arguments. The message is always "No Current ReportAction".
''' </summary>
<Serializable()> _
Public Class NoCurrentReportActionException
    Inherits ReportActionException

    Public Sub New()
        MyBase.New("No Current ReportAction")
    End Sub
End Class
''' <summary>
''' Common base for ReportAction exceptions. Catching it covers NoCurrentReportActionException,
''' ReportActionNotFoundException and ReportActionOverflowException.
''' </summary>
<Serializable()> _
Public Class ReportActionException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportActionNotFoundException
    Inherits ReportActionException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Placeholder branch for a Nothing or empty condition, so callers reading
            ' FailedCondition never receive Nothing.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New ReportActionNotFoundException("Action = 3") has the message "ReportAction Not
    ''' Found" and a FailedCondition of "Action = 3".
    ''' </summary>
    Public Sub New(ByVal ReportActionCondition As String)
        MyBase.New("ReportAction Not Found")
        m_Condition = ReportActionCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportActionOverflowException
    Inherits ReportActionException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Records the overflow condition verbatim and passes the fixed text "ReportAction Overflow" to
    ''' the base.
    ''' </summary>
    Public Sub New(ByVal ReportActionCondition As String)
        MyBase.New("ReportAction Overflow")
        m_Condition = ReportActionCondition
    End Sub
End Class
#End Region ' ReportAction
#Region "ReportDisplaySetting"
''' <summary>
''' "No current" case for ReportDisplaySetting, with a constant message and no stored fields.
''' </summary>
<Serializable()> _
Public Class NoCurrentReportDisplaySettingException
    Inherits ReportDisplaySettingException

    Public Sub New()
        MyBase.New("No Current ReportDisplaySetting")
    End Sub
End Class
''' <summary>
''' Root of the ReportDisplaySetting exceptions, placed directly under DShopaidException.
''' </summary>
<Serializable()> _
Public Class ReportDisplaySettingException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportDisplaySettingNotFoundException
    Inherits ReportDisplaySettingException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' An empty condition here returns the placeholder sentence, so consumers can show the
            ' value without checking for Nothing.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal ReportDisplaySettingCondition As String)
        MyBase.New("ReportDisplaySetting Not Found")
        m_Condition = ReportDisplaySettingCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportDisplaySettingOverflowException
    Inherits ReportDisplaySettingException
    Private m_Condition As String
    ''' <summary>
    ''' Exposes the condition under the overflow name. The not-found sibling exposes the equivalent
    ''' value as FailedCondition.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The message is fixed as "ReportDisplaySetting Overflow". Only the stored condition varies
    ''' from one throw to the next.
    ''' </summary>
    Public Sub New(ByVal ReportDisplaySettingCondition As String)
        MyBase.New("ReportDisplaySetting Overflow")
        m_Condition = ReportDisplaySettingCondition
    End Sub
End Class
#End Region ' ReportDisplaySetting
#Region "ReportDrillDown"
''' <summary>
''' Constant-message exception, "No Current ReportDrillDown", and a subtype of
''' ReportDrillDownException.
''' </summary>
<Serializable()> _
Public Class NoCurrentReportDrillDownException
    Inherits ReportDrillDownException

    Public Sub New()
        MyBase.New("No Current ReportDrillDown")
    End Sub
End Class
''' <summary>
''' Per-entity base. Its only constructor takes the message, which is passed unchanged to
''' DShopaidException.
''' </summary>
<Serializable()> _
Public Class ReportDrillDownException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportDrillDownNotFoundException
    Inherits ReportDrillDownException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic equality treats Nothing as "", so New
            ' ReportDrillDownNotFoundException(Nothing) also reports the placeholder.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The fixed message "ReportDrillDown Not Found" is set first, then the caller's condition is
    ''' stored for FailedCondition.
    ''' </summary>
    Public Sub New(ByVal ReportDrillDownCondition As String)
        MyBase.New("ReportDrillDown Not Found")
        m_Condition = ReportDrillDownCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportDrillDownOverflowException
    Inherits ReportDrillDownException
    Private m_Condition As String
    ''' <summary>
    ''' Read-only accessor. The stored condition has no setter, so it can only be set through the
    ''' constructor.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal ReportDrillDownCondition As String)
        MyBase.New("ReportDrillDown Overflow")
        m_Condition = ReportDrillDownCondition
    End Sub
End Class
#End Region ' ReportDrillDown
#Region "ReportGraphSetting"
''' <summary>
''' Thrown for the "no current" ReportGraphSetting case. Its message never varies.
''' </summary>
<Serializable()> _
Public Class NoCurrentReportGraphSettingException
    Inherits ReportGraphSettingException

    Public Sub New()
        MyBase.New("No Current ReportGraphSetting")
    End Sub
End Class
''' <summary>
''' Base type under which the three ReportGraphSetting exceptions are grouped for catching.
''' </summary>
<Serializable()> _
Public Class ReportGraphSettingException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportGraphSettingNotFoundException
    Inherits ReportGraphSettingException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Empty or Nothing conditions return the placeholder sentence. Any other string comes
            ' back exactly as stored.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New ReportGraphSettingNotFoundException("Graph = 2").FailedCondition returns "Graph
    ''' = 2", and its message is "ReportGraphSetting Not Found".
    ''' </summary>
    Public Sub New(ByVal ReportGraphSettingCondition As String)
        MyBase.New("ReportGraphSetting Not Found")
        m_Condition = ReportGraphSettingCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportGraphSettingOverflowException
    Inherits ReportGraphSettingException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the overflow condition after handing "ReportGraphSetting Overflow" to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal ReportGraphSettingCondition As String)
        MyBase.New("ReportGraphSetting Overflow")
        m_Condition = ReportGraphSettingCondition
    End Sub
End Class
#End Region ' ReportGraphSetting
#Region "ReportInputParameter"
''' <summary>
''' Parameterless exception whose message is always "No Current ReportInputParameter".
''' </summary>
<Serializable()> _
Public Class NoCurrentReportInputParameterException
    Inherits ReportInputParameterException

    Public Sub New()
        MyBase.New("No Current ReportInputParameter")
    End Sub
End Class
''' <summary>
''' Groups the ReportInputParameter exceptions so that one Catch clause can handle all three.
''' </summary>
<Serializable()> _
Public Class ReportInputParameterException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportInputParameterNotFoundException
    Inherits ReportInputParameterException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' The placeholder rule applies to Nothing and "" only. A condition made of spaces is
            ' returned unchanged.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal ReportInputParameterCondition As String)
        MyBase.New("ReportInputParameter Not Found")
        m_Condition = ReportInputParameterCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportInputParameterOverflowException
    Inherits ReportInputParameterException
    Private m_Condition As String
    ''' <summary>
    ''' Returns the overflow condition, with the same placeholder substitution used by the not-found
    ''' getter.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The message is fixed as "ReportInputParameter Overflow", and the argument is kept only in
    ''' m_Condition.
    ''' </summary>
    Public Sub New(ByVal ReportInputParameterCondition As String)
        MyBase.New("ReportInputParameter Overflow")
        m_Condition = ReportInputParameterCondition
    End Sub
End Class
#End Region ' ReportInputParameter
#Region "ReportOption"
''' <summary>
''' Constant-message exception for the "no current" ReportOption case.
''' </summary>
<Serializable()> _
Public Class NoCurrentReportOptionException
    Inherits ReportOptionException

    Public Sub New()
        MyBase.New("No Current ReportOption")
    End Sub
End Class
''' <summary>
''' ReportOption base exception. Any message given here reaches DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class ReportOptionException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportOptionNotFoundException
    Inherits ReportOptionException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: an empty condition makes FailedCondition return "Condition not specified in
            ' the exception".
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes "ReportOption Not Found" up the chain and keeps the caller's condition separately for
    ''' FailedCondition.
    ''' </summary>
    Public Sub New(ByVal ReportOptionCondition As String)
        MyBase.New("ReportOption Not Found")
        m_Condition = ReportOptionCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportOptionOverflowException
    Inherits ReportOptionException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overflow variant for ReportOption. The condition is read back through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal ReportOptionCondition As String)
        MyBase.New("ReportOption Overflow")
        m_Condition = ReportOptionCondition
    End Sub
End Class
#End Region ' ReportOption
#Region "ReportPrintInfoCustomized"
''' <summary>
''' Fixed message "No Current ReportPrintInfoCustomized", with no condition stored.
''' </summary>
<Serializable()> _
Public Class NoCurrentReportPrintInfoCustomizedException
    Inherits ReportPrintInfoCustomizedException

    Public Sub New()
        MyBase.New("No Current ReportPrintInfoCustomized")
    End Sub
End Class
''' <summary>
''' Base of the ReportPrintInfoCustomized exceptions. It is a separate branch from
''' ReportPrintInfoException, so catching one does not catch the other.
''' </summary>
<Serializable()> _
Public Class ReportPrintInfoCustomizedException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportPrintInfoCustomizedNotFoundException
    Inherits ReportPrintInfoCustomizedException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and empty conditions both return the placeholder text instead of a blank
            ' value.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New ReportPrintInfoCustomizedNotFoundException("Key = 1") has the message
    ''' "ReportPrintInfoCustomized Not Found" and a FailedCondition of "Key = 1".
    ''' </summary>
    Public Sub New(ByVal ReportPrintInfoCustomizedCondition As String)
        MyBase.New("ReportPrintInfoCustomized Not Found")
        m_Condition = ReportPrintInfoCustomizedCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportPrintInfoCustomizedOverflowException
    Inherits ReportPrintInfoCustomizedException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the overflow condition. The base message stays "ReportPrintInfoCustomized Overflow"
    ''' whatever the argument.
    ''' </summary>
    Public Sub New(ByVal ReportPrintInfoCustomizedCondition As String)
        MyBase.New("ReportPrintInfoCustomized Overflow")
        m_Condition = ReportPrintInfoCustomizedCondition
    End Sub
End Class
#End Region ' ReportPrintInfoCustomized
#Region "ReportPrintInfo"
''' <summary>
''' "No current" case for ReportPrintInfo. It takes no arguments and has a fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentReportPrintInfoException
    Inherits ReportPrintInfoException

    Public Sub New()
        MyBase.New("No Current ReportPrintInfo")
    End Sub
End Class
''' <summary>
''' Root of the ReportPrintInfo exceptions. It does not cover the ReportPrintInfoCustomized types,
''' which derive from their own base.
''' </summary>
<Serializable()> _
Public Class ReportPrintInfoException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportPrintInfoNotFoundException
    Inherits ReportPrintInfoException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Placeholder branch, reached when the stored condition is Nothing or exactly "".
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes "ReportPrintInfo Not Found" to the base, then keeps the condition for
    ''' FailedCondition.
    ''' </summary>
    Public Sub New(ByVal ReportPrintInfoCondition As String)
        MyBase.New("ReportPrintInfo Not Found")
        m_Condition = ReportPrintInfoCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportPrintInfoOverflowException
    Inherits ReportPrintInfoException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The overflow constructor records the text verbatim, with no validation of its content.
    ''' </summary>
    Public Sub New(ByVal ReportPrintInfoCondition As String)
        MyBase.New("ReportPrintInfo Overflow")
        m_Condition = ReportPrintInfoCondition
    End Sub
End Class
#End Region ' ReportPrintInfo
#Region "ReportPrintLink"
''' <summary>
''' Fixed-message exception, "No Current ReportPrintLink".
''' </summary>
<Serializable()> _
Public Class NoCurrentReportPrintLinkException
    Inherits ReportPrintLinkException

    Public Sub New()
        MyBase.New("No Current ReportPrintLink")
    End Sub
End Class
''' <summary>
''' Per-entity base for ReportPrintLink. Catching it handles the no-current, not-found and overflow
''' variants.
''' </summary>
<Serializable()> _
Public Class ReportPrintLinkException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportPrintLinkNotFoundException
    Inherits ReportPrintLinkException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' An empty or Nothing condition yields the placeholder. For example, New
            ' ReportPrintLinkNotFoundException("").FailedCondition returns "Condition not
            ' specified in the exception".
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal ReportPrintLinkCondition As String)
        MyBase.New("ReportPrintLink Not Found")
        m_Condition = ReportPrintLinkCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportPrintLinkOverflowException
    Inherits ReportPrintLinkException
    Private m_Condition As String
    ''' <summary>
    ''' Reads back the overflow condition using the same substitution rule.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal ReportPrintLinkCondition As String)
        MyBase.New("ReportPrintLink Overflow")
        m_Condition = ReportPrintLinkCondition
    End Sub
End Class
#End Region ' ReportPrintLink
#Region "reportsprintdesign"
''' <summary>
''' The lower-case type name is used as it stands. The message is always "No Current
''' reportsprintdesign".
''' </summary>
<Serializable()> _
Public Class NoCurrentreportsprintdesignException
    Inherits reportsprintdesignException

    Public Sub New()
        MyBase.New("No Current reportsprintdesign")
    End Sub
End Class
''' <summary>
''' Base for the reportsprintdesign exceptions, derived directly from DShopaidException.
''' </summary>
<Serializable()> _
Public Class reportsprintdesignException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class reportsprintdesignNotFoundException
    Inherits reportsprintdesignException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Visual Basic treats Nothing = "" as True, so both reach this branch.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New reportsprintdesignNotFoundException("Design = 4") has the message
    ''' "reportsprintdesign Not Found" and a FailedCondition of "Design = 4".
    ''' </summary>
    Public Sub New(ByVal reportsprintdesignCondition As String)
        MyBase.New("reportsprintdesign Not Found")
        m_Condition = reportsprintdesignCondition
    End Sub
End Class
<Serializable()> _
Public Class reportsprintdesignOverflowException
    Inherits reportsprintdesignException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor. The fixed message is "reportsprintdesign Overflow", and the argument
    ''' is stored for OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal reportsprintdesignCondition As String)
        MyBase.New("reportsprintdesign Overflow")
        m_Condition = reportsprintdesignCondition
    End Sub
End Class
#End Region ' reportsprintdesign
#Region "reportsprintmaster"
''' <summary>
''' Thrown with no arguments. The message is always "No Current reportsprintmaster".
''' </summary>
<Serializable()> _
Public Class NoCurrentreportsprintmasterException
    Inherits reportsprintmasterException

    Public Sub New()
        MyBase.New("No Current reportsprintmaster")
    End Sub
End Class
''' <summary>
''' Groups the reportsprintmaster exceptions under one catchable type.
''' </summary>
<Serializable()> _
Public Class reportsprintmasterException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class reportsprintmasterNotFoundException
    Inherits reportsprintmasterException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' The placeholder replaces only a Nothing or empty condition. Anything else is
            ' returned unchanged.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal reportsprintmasterCondition As String)
        MyBase.New("reportsprintmaster Not Found")
        m_Condition = reportsprintmasterCondition
    End Sub
End Class
<Serializable()> _
Public Class reportsprintmasterOverflowException
    Inherits reportsprintmasterException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the condition after the base receives the fixed text "reportsprintmaster Overflow".
    ''' </summary>
    Public Sub New(ByVal reportsprintmasterCondition As String)
        MyBase.New("reportsprintmaster Overflow")
        m_Condition = reportsprintmasterCondition
    End Sub
End Class
#End Region ' reportsprintmaster
#Region "ReportsSetting"
''' <summary>
''' "No current" exception for ReportsSetting, with a constant message.
''' </summary>
<Serializable()> _
Public Class NoCurrentReportsSettingException
    Inherits ReportsSettingException

    Public Sub New()
        MyBase.New("No Current ReportsSetting")
    End Sub
End Class
''' <summary>
''' ReportsSetting base. It is distinct from reportssprintsettingException, whose similar name
''' refers to an unrelated branch.
''' </summary>
<Serializable()> _
Public Class ReportsSettingException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ReportsSettingNotFoundException
    Inherits ReportsSettingException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both return the placeholder sentence here.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New ReportsSettingNotFoundException("Name = 'A'") has the message "ReportsSetting
    ''' Not Found" and a FailedCondition of "Name = 'A'".
    ''' </summary>
    Public Sub New(ByVal ReportsSettingCondition As String)
        MyBase.New("ReportsSetting Not Found")
        m_Condition = ReportsSettingCondition
    End Sub
End Class
<Serializable()> _
Public Class ReportsSettingOverflowException
    Inherits ReportsSettingException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Records the overflow condition for OverflowCondition. The base message is fixed.
    ''' </summary>
    Public Sub New(ByVal ReportsSettingCondition As String)
        MyBase.New("ReportsSetting Overflow")
        m_Condition = ReportsSettingCondition
    End Sub
End Class
#End Region ' ReportsSetting
#Region "reportssprintsetting"
''' <summary>
''' The fixed message is "No Current reportssprintsetting", and no condition is stored.
''' </summary>
<Serializable()> _
Public Class NoCurrentreportssprintsettingException
    Inherits reportssprintsettingException

    Public Sub New()
        MyBase.New("No Current reportssprintsetting")
    End Sub
End Class
''' <summary>
''' Base for the reportssprintsetting exceptions. Catching it does not catch the ReportsSetting
''' types.
''' </summary>
<Serializable()> _
Public Class reportssprintsettingException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class reportssprintsettingNotFoundException
    Inherits reportssprintsettingException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Placeholder branch for a Nothing or empty condition, applied on every read of
            ' FailedCondition.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal reportssprintsettingCondition As String)
        MyBase.New("reportssprintsetting Not Found")
        m_Condition = reportssprintsettingCondition
    End Sub
End Class
<Serializable()> _
Public Class reportssprintsettingOverflowException
    Inherits reportssprintsettingException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor. The argument is kept verbatim, and the message is
    ''' "reportssprintsetting Overflow".
    ''' </summary>
    Public Sub New(ByVal reportssprintsettingCondition As String)
        MyBase.New("reportssprintsetting Overflow")
        m_Condition = reportssprintsettingCondition
    End Sub
End Class
#End Region ' reportssprintsetting
#Region "ResetNumber"
''' <summary>
''' Fixed-message exception, "No Current ResetNumber".
''' </summary>
<Serializable()> _
Public Class NoCurrentResetNumberException
    Inherits ResetNumberException

    Public Sub New()
        MyBase.New("No Current ResetNumber")
    End Sub
End Class
''' <summary>
''' Base of the ResetNumber exceptions. It forwards the message unchanged to DShopaidException.
''' </summary>
<Serializable()> _
Public Class ResetNumberException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class ResetNumberNotFoundException
    Inherits ResetNumberException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: a Nothing condition makes FailedCondition return "Condition not specified
            ' in the exception".
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The message is fixed as "ResetNumber Not Found", and the caller's condition is read back
    ''' only through FailedCondition.
    ''' </summary>
    Public Sub New(ByVal ResetNumberCondition As String)
        MyBase.New("ResetNumber Not Found")
        m_Condition = ResetNumberCondition
    End Sub
End Class
<Serializable()> _
Public Class ResetNumberOverflowException
    Inherits ResetNumberException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The same substitution rule applies to the overflow condition.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal ResetNumberCondition As String)
        MyBase.New("ResetNumber Overflow")
        m_Condition = ResetNumberCondition
    End Sub
End Class
#End Region ' ResetNumber
#Region "Role"
''' <summary>
''' Constant-message exception, "No Current Role", and a subtype of RoleException.
''' </summary>
<Serializable()> _
Public Class NoCurrentRoleException
    Inherits RoleException

    Public Sub New()
        MyBase.New("No Current Role")
    End Sub
End Class
''' <summary>
''' Root of the Role exceptions. Catching it handles NoCurrentRoleException, RoleNotFoundException
''' and RoleOverflowException.
''' </summary>
<Serializable()> _
Public Class RoleException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class RoleNotFoundException
    Inherits RoleException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and empty conditions return the placeholder, and any other value is returned
            ' exactly as stored.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New RoleNotFoundException("RoleID = 5") has the message "Role Not Found" and a
    ''' FailedCondition of "RoleID = 5".
    ''' </summary>
    Public Sub New(ByVal RoleCondition As String)
        MyBase.New("Role Not Found")
        m_Condition = RoleCondition
    End Sub
End Class
<Serializable()> _
Public Class RoleOverflowException
    Inherits RoleException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor for Role. The condition is read back through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal RoleCondition As String)
        MyBase.New("Role Overflow")
        m_Condition = RoleCondition
    End Sub
End Class
#End Region ' Role
#Region "SaleInformation"
''' <summary>
''' Fixed-message exception, "No Current SaleInformation".
''' </summary>
<Serializable()> _
Public Class NoCurrentSaleInformationException
    Inherits SaleInformationException

    Public Sub New()
        MyBase.New("No Current SaleInformation")
    End Sub
End Class
''' <summary>
''' SaleInformation base. It is separate from SaleModifiedInformationException, so neither catches
''' the other's subtypes.
''' </summary>
<Serializable()> _
Public Class SaleInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class SaleInformationNotFoundException
    Inherits SaleInformationException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Placeholder branch. Because of Visual Basic string equality, Nothing is treated the
            ' same as "".
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Passes "SaleInformation Not Found" to the base and keeps the caller's condition for
    ''' FailedCondition.
    ''' </summary>
    Public Sub New(ByVal SaleInformationCondition As String)
        MyBase.New("SaleInformation Not Found")
        m_Condition = SaleInformationCondition
    End Sub
End Class
<Serializable()> _
Public Class SaleInformationOverflowException
    Inherits SaleInformationException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stores the overflow condition verbatim. The base message is "SaleInformation Overflow".
    ''' </summary>
    Public Sub New(ByVal SaleInformationCondition As String)
        MyBase.New("SaleInformation Overflow")
        m_Condition = SaleInformationCondition
    End Sub
End Class
#End Region ' SaleInformation
#Region "SaleModifiedInformation"
''' <summary>
''' Constant-message exception for the "no current" SaleModifiedInformation case.
''' </summary>
<Serializable()> _
Public Class NoCurrentSaleModifiedInformationException
    Inherits SaleModifiedInformationException

    Public Sub New()
        MyBase.New("No Current SaleModifiedInformation")
    End Sub
End Class
''' <summary>
''' Base for the SaleModifiedInformation exceptions, directly under DShopaidException.
''' </summary>
<Serializable()> _
Public Class SaleModifiedInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
<Serializable()> _
Public Class SaleModifiedInformationNotFoundException
    Inherits SaleModifiedInformationException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: New SaleModifiedInformationNotFoundException("").FailedCondition returns
            ' the placeholder sentence.
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    Public Sub New(ByVal SaleModifiedInformationCondition As String)
        MyBase.New("SaleModifiedInformation Not Found")
        m_Condition = SaleModifiedInformationCondition
    End Sub
End Class
<Serializable()> _
Public Class SaleModifiedInformationOverflowException
    Inherits SaleModifiedInformationException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition = "" Then
                Return "Condition not specified in the exception"
            Else
                Return m_Condition
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor. The fixed text "SaleModifiedInformation Overflow" goes to the base,
    ''' and the argument goes to m_Condition.
    ''' </summary>
    Public Sub New(ByVal SaleModifiedInformationCondition As String)
        MyBase.New("SaleModifiedInformation Overflow")
        m_Condition = SaleModifiedInformationCondition
    End Sub
End Class
#End Region ' SaleModifiedInformation
#Region "salesbasedorder"
''' <summary>
''' Takes no arguments. The message is always "No Current salesbasedorder".
''' </summary>
<Serializable()> _
Public Class NoCurrentsalesbasedorderException
    Inherits salesbasedorderException

    Public Sub New()
        MyBase.New("No Current salesbasedorder")
    End Sub
End Class
''' <summary>
''' Base type for salesbasedorder. In this region it is extended only by
''' NoCurrentsalesbasedorderException.
''' </summary>
<Serializable()> _
Public Class salesbasedorderException
    Inherits DShopaidException

    ''' <summary>
    ''' The message is forwarded unchanged, so a direct throw of this type carries whatever text the
    ''' caller supplies.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
#End Region ' salesbasedorder
