''' <summary>
''' Defines serializable exception types for data-access failures, grouped into one family per
''' record kind. In each family shown here, the family base class derives from DShopaidException,
''' and the "NoCurrent", "NotFound" and "Overflow" types derive from that family base. A single
''' Catch on a family base therefore handles all of its members, and a Catch on a more specific type
''' has to come before it to be reached. Every derived constructor fixes its own message and
''' forwards it through MyBase.New, so callers supply at most a condition string. The NotFound and
''' Overflow types keep that string per instance and expose it read-only, returning a placeholder
''' when none was given.
''' </summary>
<Serializable()> Public Class POModifiedInformationOverflowException
    Inherits POModifiedInformationException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' VB's string <> treats Nothing and "" as equal, so a condition that was omitted or
            ' passed as Nothing falls through to the placeholder. Any other text is returned
            ' unchanged, including text made only of spaces.
            If m_Condition <> "" Then Return m_Condition
            ' A fixed placeholder is returned instead of Nothing, so code that logs or displays
            ' OverflowCondition never needs its own null check.
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal POModifiedInformationCondition As String)
        ' The base message stays the same whatever argument is passed, and the condition never
        ' becomes part of it. A handler that reads only the message sees "POModifiedInformation
        ' Overflow" and must read OverflowCondition to get the detail.
        MyBase.New("POModifiedInformation Overflow")
        ' The text is kept exactly as given, with no trimming or checks. The fallback is applied
        ' in the getter on every read, not when the value is stored here.
        m_Condition = POModifiedInformationCondition
    End Sub
End Class


''' <summary>
''' Takes no arguments and carries no condition, unlike the NotFound and Overflow types of the same
''' family. It is declared before its base class, which VB permits because the order of types in a
''' file has no effect on inheritance.
''' </summary>
<Serializable()> Public Class NoCurrentPrinterMasterException
    Inherits PrinterMasterException
    '**********************************************************
    Public Sub New()
        ' Example: New NoCurrentPrinterMasterException() passes "No Current PrinterMaster" to
        ' PrinterMasterException, which forwards it unchanged to DShopaidException.
        MyBase.New("No Current PrinterMaster")
    End Sub
End Class

''' <summary>
''' A Catch for PrinterMasterException also takes the NoCurrent, NotFound and Overflow PrinterMaster
''' types. A Catch for DShopaidException takes this family together with every other family that
''' derives from it.
''' </summary>
<Serializable()> Public Class PrinterMasterException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        ' Unlike its subclasses, this constructor takes the message from the caller, so the family
        ' base can also be thrown directly with custom text.
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Pairs the fixed "PrinterMaster Not Found" message with a caller-supplied condition, exposed as
''' FailedCondition. The Overflow sibling holds the same kind of data but exposes it under the name
''' OverflowCondition.
''' </summary>
<Serializable()> Public Class PrinterMasterNotFoundException
    Inherits PrinterMasterException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: after New PrinterMasterNotFoundException("PrinterID = 3"), FailedCondition
            ' returns "PrinterID = 3". After New PrinterMasterNotFoundException(Nothing), it
            ' returns the placeholder below.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal PrinterMasterCondition As String)
        ' The base constructor runs first, so the message is fixed before m_Condition is assigned.
        ' Nothing in between reads the field.
        MyBase.New("PrinterMaster Not Found")
        ' m_Condition is assigned only in this constructor, so FailedCondition returns the same
        ' result for the whole life of the instance.
        m_Condition = PrinterMasterCondition
    End Sub
End Class

''' <summary>
''' Differs from PrinterMasterNotFoundException only in its fixed message and in the name of its
''' property. Handlers tell the two cases apart by type, not by any flag.
''' </summary>
<Serializable()> Public Class PrinterMasterOverflowException
    Inherits PrinterMasterException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The placeholder check runs again on every read and nothing is cached. That costs
            ' nothing, because the field never changes after construction.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal PrinterMasterCondition As String)
        ' Example: New PrinterMasterOverflowException("Slot 9") gives the message "PrinterMaster
        ' Overflow" and an OverflowCondition of "Slot 9".
        MyBase.New("PrinterMaster Overflow")
        m_Condition = PrinterMasterCondition
    End Sub
End Class


''' <summary>
''' Thrown without arguments. Its message, "No Current PrintSetting", is the only detail it carries.
''' </summary>
<Serializable()> Public Class NoCurrentPrintSettingException
    Inherits PrintSettingException
    '**********************************************************
    Public Sub New()
        ' The literal is fixed here, so every NoCurrentPrintSettingException carries the same
        ' message text.
        MyBase.New("No Current PrintSetting")
    End Sub
End Class

''' <summary>
''' Family base for PrintSetting errors. A handler that catches a NotFound or Overflow subtype must
''' appear above any Catch for this type, or it will never run.
''' </summary>
<Serializable()> Public Class PrintSettingException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        ' Passes the caller's text straight to DShopaidException without adding anything to it.
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is optional in practice: the constructor demands a String argument, but Nothing is
''' accepted and later reported through the placeholder.
''' </summary>
<Serializable()> Public Class PrintSettingNotFoundException
    Inherits PrintSettingException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: with "Name = Default" stored, this returns "Name = Default". With Nothing
            ' stored, the comparison is False and control reaches the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal PrintSettingCondition As String)
        ' The message never includes the condition. Two instances built with different conditions
        ' have identical messages and differ only in FailedCondition.
        MyBase.New("PrintSetting Not Found")
        m_Condition = PrintSettingCondition
    End Sub
End Class

''' <summary>
''' An Overflow type for PrintSetting records. Its condition text is reached through
''' OverflowCondition rather than FailedCondition.
''' </summary>
<Serializable()> Public Class PrintSettingOverflowException
    Inherits PrintSettingException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Same rule as the other getters: only a non-empty, non-Nothing value overrides the
            ' placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal PrintSettingCondition As String)
        ' The fixed text "PrintSetting Overflow" goes up through PrintSettingException to
        ' DShopaidException.
        MyBase.New("PrintSetting Overflow")
        m_Condition = PrintSettingCondition
    End Sub
End Class


''' <summary>
''' The parameterless member of the ProcessedCustomerOrderInfo family. It has no condition field, so
''' handlers can read only its type and message.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedCustomerOrderInfoException
    Inherits ProcessedCustomerOrderInfoException
    '**********************************************************
    Public Sub New()
        ' The text is fixed and every instance carries the same message.
        MyBase.New("No Current ProcessedCustomerOrderInfo")
    End Sub
End Class

''' <summary>
''' Catching ProcessedCustomerOrderInfoException covers its NoCurrent, NotFound and Overflow
''' subtypes in one handler.
''' </summary>
<Serializable()> Public Class ProcessedCustomerOrderInfoException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Holds the lookup condition given by the thrower. The message records only that the record kind
''' was not found.
''' </summary>
<Serializable()> Public Class ProcessedCustomerOrderInfoNotFoundException
    Inherits ProcessedCustomerOrderInfoException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: New ProcessedCustomerOrderInfoNotFoundException("OrderNo =
            ' 12").FailedCondition returns "OrderNo = 12".
            If m_Condition <> "" Then Return m_Condition
            ' Reached when the stored condition is Nothing or empty. The caller receives readable
            ' text instead of Nothing.
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProcessedCustomerOrderInfoCondition As String)
        ' The base call must be the first statement of a VB constructor, which is why the message
        ' is set before the condition field.
        MyBase.New("ProcessedCustomerOrderInfo Not Found")
        m_Condition = ProcessedCustomerOrderInfoCondition
    End Sub
End Class

''' <summary>
''' The Overflow variant for ProcessedCustomerOrderInfo. A handler written for the NotFound type
''' does not catch it, because the two are siblings and neither derives from the other.
''' </summary>
<Serializable()> Public Class ProcessedCustomerOrderInfoOverflowException
    Inherits ProcessedCustomerOrderInfoException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the stored condition when one was supplied; the next line covers the case
            ' where it was not.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProcessedCustomerOrderInfoCondition As String)
        ' Example: New ProcessedCustomerOrderInfoOverflowException("Count > 100") has the message
        ' "ProcessedCustomerOrderInfo Overflow" and an OverflowCondition of "Count > 100".
        MyBase.New("ProcessedCustomerOrderInfo Overflow")
        m_Condition = ProcessedCustomerOrderInfoCondition
    End Sub
End Class


''' <summary>
''' Parameterless. Because there is no condition, every instance of this type is indistinguishable
''' apart from its stack trace.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedPODetailException
    Inherits ProcessedPODetailException
    '**********************************************************
    Public Sub New()
        ' Forwards "No Current ProcessedPODetail" to ProcessedPODetailException.
        MyBase.New("No Current ProcessedPODetail")
    End Sub
End Class

''' <summary>
''' Intermediate base through which all ProcessedPODetail errors pass on their way to
''' DShopaidException.
''' </summary>
<Serializable()> Public Class ProcessedPODetailException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        ' Accepts any text, including Nothing, and forwards it without checking.
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound type for ProcessedPODetail records. It is also caught by a Catch for
''' ProcessedPODetailException or for DShopaidException.
''' </summary>
<Serializable()> Public Class ProcessedPODetailNotFoundException
    Inherits ProcessedPODetailException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace is not treated as empty: a condition of " " is returned as is, not
            ' replaced by the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProcessedPODetailCondition As String)
        ' Because the message is constant, only FailedCondition distinguishes one failed
        ' ProcessedPODetail lookup from another.
        MyBase.New("ProcessedPODetail Not Found")
        m_Condition = ProcessedPODetailCondition
    End Sub
End Class

''' <summary>
''' Overflow type for ProcessedPODetail. It has the same structure as the NotFound sibling but a
''' different property name.
''' </summary>
<Serializable()> Public Class ProcessedPODetailOverflowException
    Inherits ProcessedPODetailException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProcessedPODetailCondition As String)
        ' The condition parameter is not passed to the base constructor; it is kept only in
        ' m_Condition.
        MyBase.New("ProcessedPODetail Overflow")
        m_Condition = ProcessedPODetailCondition
    End Sub
End Class


''' <summary>
''' Signals, by type alone, the ProcessedPOHeader variant of the NoCurrent case. It carries no extra
''' data.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedPOHeaderException
    Inherits ProcessedPOHeaderException
    '**********************************************************
    Public Sub New()
        ' Fixed message "No Current ProcessedPOHeader". No formatting or argument is involved.
        MyBase.New("No Current ProcessedPOHeader")
    End Sub
End Class

''' <summary>
''' Family root for ProcessedPOHeader. Only its own constructor accepts free message text.
''' </summary>
<Serializable()> Public Class ProcessedPOHeaderException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Exposes a read-only FailedCondition. Because there is no setter, a handler cannot change the
''' condition after the exception has been built.
''' </summary>
<Serializable()> Public Class ProcessedPOHeaderNotFoundException
    Inherits ProcessedPOHeaderException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: New ProcessedPOHeaderNotFoundException("PONo = 7") reports "PONo = 7" here.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProcessedPOHeaderCondition As String)
        ' The message is always "ProcessedPOHeader Not Found", whatever the condition is.
        MyBase.New("ProcessedPOHeader Not Found")
        m_Condition = ProcessedPOHeaderCondition
    End Sub
End Class

''' <summary>
''' Overflow type for ProcessedPOHeader. A Catch on ProcessedPOHeaderNotFoundException will not
''' intercept it.
''' </summary>
<Serializable()> Public Class ProcessedPOHeaderOverflowException
    Inherits ProcessedPOHeaderException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Checked on every read. The stored value itself is never replaced by the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProcessedPOHeaderCondition As String)
        ' Sets the message to "ProcessedPOHeader Overflow" before the condition is stored on the
        ' next line.
        MyBase.New("ProcessedPOHeader Overflow")
        m_Condition = ProcessedPOHeaderCondition
    End Sub
End Class


''' <summary>
''' No-argument exception for the ProcessedPOSplitDetail family. It derives from the family base
''' declared just below it.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedPOSplitDetailException
    Inherits ProcessedPOSplitDetailException
    '**********************************************************
    Public Sub New()
        ' The literal goes through ProcessedPOSplitDetailException to DShopaidException unchanged.
        MyBase.New("No Current ProcessedPOSplitDetail")
    End Sub
End Class

''' <summary>
''' Root of the ProcessedPOSplitDetail family. Place its Catch after the Catch blocks of its three
''' subtypes.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitDetailException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The FailedCondition here works the same way as in the other NotFound types, but it is a separate
''' class and shares no code with them.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitDetailNotFoundException
    Inherits ProcessedPOSplitDetailException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: a stored "Split 2" is returned; Nothing or "" falls through to the
            ' placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProcessedPOSplitDetailCondition As String)
        ' Message fixed as "ProcessedPOSplitDetail Not Found"; the condition is kept apart from
        ' it.
        MyBase.New("ProcessedPOSplitDetail Not Found")
        m_Condition = ProcessedPOSplitDetailCondition
    End Sub
End Class

''' <summary>
''' Overflow type for ProcessedPOSplitDetail. It is told apart from the NotFound type only by its
''' type and property name.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitDetailOverflowException
    Inherits ProcessedPOSplitDetailException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProcessedPOSplitDetailCondition As String)
        ' Example: New ProcessedPOSplitDetailOverflowException("Qty 500") gives OverflowCondition
        ' "Qty 500" and the fixed overflow message.
        MyBase.New("ProcessedPOSplitDetail Overflow")
        m_Condition = ProcessedPOSplitDetailCondition
    End Sub
End Class


''' <summary>
''' Parameterless NoCurrent type for ProcessedPOSplitHeader. It has no condition property to read.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedPOSplitHeaderException
    Inherits ProcessedPOSplitHeaderException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProcessedPOSplitHeader")
    End Sub
End Class

''' <summary>
''' The ProcessedPOSplitHeader family catches its three subtypes through this class.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitHeaderException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The constructor needs a condition argument, and FailedCondition returns it or the placeholder.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitHeaderNotFoundException
    Inherits ProcessedPOSplitHeaderException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "SplitNo = 4" comes back unchanged. An instance built with Nothing returns
            ' the placeholder instead.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProcessedPOSplitHeaderCondition As String)
        ' The base call runs before the field assignment, so the fixed message is already set when
        ' m_Condition is stored.
        MyBase.New("ProcessedPOSplitHeader Not Found")
        m_Condition = ProcessedPOSplitHeaderCondition
    End Sub
End Class

''' <summary>
''' The Overflow member of the ProcessedPOSplitHeader family. It is a sibling of the NotFound type,
''' not a subtype of it.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitHeaderOverflowException
    Inherits ProcessedPOSplitHeaderException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the caller's condition unchanged when it is not Nothing or empty.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProcessedPOSplitHeaderCondition As String)
        ' Every instance of this type carries the message "ProcessedPOSplitHeader Overflow".
        MyBase.New("ProcessedPOSplitHeader Overflow")
        m_Condition = ProcessedPOSplitHeaderCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProcessedSupplierDCDetail. Throwing it needs no arguments.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedSupplierDCDetailException
    Inherits ProcessedSupplierDCDetailException
    '**********************************************************
    Public Sub New()
        ' The message is the only information this exception holds.
        MyBase.New("No Current ProcessedSupplierDCDetail")
    End Sub
End Class

''' <summary>
''' Family base for ProcessedSupplierDCDetail. A Catch on it handles all three of its subtypes.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCDetailException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Carries a condition describing the failed ProcessedSupplierDCDetail lookup, in whatever text the
''' thrower chose.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCDetailNotFoundException
    Inherits ProcessedSupplierDCDetailException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "DCNo = 15" is returned as given. An empty condition yields the placeholder
            ' instead.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProcessedSupplierDCDetailCondition As String)
        ' The fixed message is set first and the condition is stored afterwards.
        MyBase.New("ProcessedSupplierDCDetail Not Found")
        m_Condition = ProcessedSupplierDCDetailCondition
    End Sub
End Class

''' <summary>
''' Overflow type for ProcessedSupplierDCDetail, read through OverflowCondition.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCDetailOverflowException
    Inherits ProcessedSupplierDCDetailException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The stored condition is left untouched; substitution happens only in the value
            ' returned.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProcessedSupplierDCDetailCondition As String)
        ' Example: New ProcessedSupplierDCDetailOverflowException("Rows 1000") keeps "Rows 1000"
        ' in m_Condition.
        MyBase.New("ProcessedSupplierDCDetail Overflow")
        m_Condition = ProcessedSupplierDCDetailCondition
    End Sub
End Class


''' <summary>
''' Parameterless NoCurrent type for ProcessedSupplierDCHeader.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedSupplierDCHeaderException
    Inherits ProcessedSupplierDCHeaderException
    '**********************************************************
    Public Sub New()
        ' Sends "No Current ProcessedSupplierDCHeader" up through the family base.
        MyBase.New("No Current ProcessedSupplierDCHeader")
    End Sub
End Class

''' <summary>
''' The ProcessedSupplierDCHeader family root sits between its subtypes and DShopaidException.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCHeaderException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProcessedSupplierDCHeader. Only the thrower decides what text goes into
''' FailedCondition.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCHeaderNotFoundException
    Inherits ProcessedSupplierDCHeaderException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" count as missing here; any other string, even one made only of
            ' spaces, counts as present.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProcessedSupplierDCHeaderCondition As String)
        ' The condition is not part of the message, so it must be read through FailedCondition.
        MyBase.New("ProcessedSupplierDCHeader Not Found")
        m_Condition = ProcessedSupplierDCHeaderCondition
    End Sub
End Class

''' <summary>
''' Overflow type for ProcessedSupplierDCHeader. A Catch on the family base catches it as well.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCHeaderOverflowException
    Inherits ProcessedSupplierDCHeaderException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Example: "Header 3" is returned when stored; otherwise the placeholder is returned.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProcessedSupplierDCHeaderCondition As String)
        ' The message is fixed as "ProcessedSupplierDCHeader Overflow" for every instance.
        MyBase.New("ProcessedSupplierDCHeader Overflow")
        m_Condition = ProcessedSupplierDCHeaderCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProductAttributeValue. It takes no arguments and has no condition.
''' </summary>
<Serializable()> Public Class NoCurrentProductAttributeValueException
    Inherits ProductAttributeValueException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProductAttributeValue")
    End Sub
End Class

''' <summary>
''' Base for the ProductAttributeValue family. It accepts free text, unlike its subtypes.
''' </summary>
<Serializable()> Public Class ProductAttributeValueException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProductAttributeValue. Its condition can be read only through FailedCondition.
''' </summary>
<Serializable()> Public Class ProductAttributeValueNotFoundException
    Inherits ProductAttributeValueException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: New ProductAttributeValueNotFoundException("Attr = Colour").FailedCondition
            ' gives "Attr = Colour".
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductAttributeValueCondition As String)
        ' A constant message means two failures of this type differ only in their condition text.
        MyBase.New("ProductAttributeValue Not Found")
        m_Condition = ProductAttributeValueCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProductAttributeValue. It has the same layout as the NotFound type, but the
''' property is named OverflowCondition.
''' </summary>
<Serializable()> Public Class ProductAttributeValueOverflowException
    Inherits ProductAttributeValueException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductAttributeValueCondition As String)
        ' The text "ProductAttributeValue Overflow" goes to the base class, and the argument is
        ' stored on the next line.
        MyBase.New("ProductAttributeValue Overflow")
        m_Condition = ProductAttributeValueCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProductDrug. It is distinguished only by its type and its fixed text.
''' </summary>
<Serializable()> Public Class NoCurrentProductDrugException
    Inherits ProductDrugException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProductDrug")
    End Sub
End Class

''' <summary>
''' The ProductDrug family base. It must be caught after its subtypes if they are handled
''' separately.
''' </summary>
<Serializable()> Public Class ProductDrugException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProductDrug. A condition of Nothing is allowed and is reported as the placeholder.
''' </summary>
<Serializable()> Public Class ProductDrugNotFoundException
    Inherits ProductDrugException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: stored "DrugCode = A1" is returned; stored "" yields the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductDrugCondition As String)
        ' Fixed message "ProductDrug Not Found". The condition is kept only in the field.
        MyBase.New("ProductDrug Not Found")
        m_Condition = ProductDrugCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProductDrug. Catching ProductDrugNotFoundException does not catch it.
''' </summary>
<Serializable()> Public Class ProductDrugOverflowException
    Inherits ProductDrugException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductDrugCondition As String)
        ' Example: New ProductDrugOverflowException("Batch 12") has OverflowCondition "Batch 12".
        MyBase.New("ProductDrug Overflow")
        m_Condition = ProductDrugCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for Product, with the message "No Current Product" and no other data.
''' </summary>
<Serializable()> Public Class NoCurrentProductException
    Inherits ProductException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current Product")
    End Sub
End Class

''' <summary>
''' Product family base. A Catch here also takes ProductNotFoundException, ProductOverflowException
''' and NoCurrentProductException.
''' </summary>
<Serializable()> Public Class ProductException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for Product. The condition comes from the constructor and cannot be changed afterwards.
''' </summary>
<Serializable()> Public Class ProductNotFoundException
    Inherits ProductException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "ProductID = 42" is returned unchanged; Nothing falls through to the
            ' placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductCondition As String)
        ' The message is the constant "Product Not Found", whatever the condition is.
        MyBase.New("Product Not Found")
        m_Condition = ProductCondition
    End Sub
End Class

''' <summary>
''' Overflow for Product. It has the same storage and fallback as the NotFound type.
''' </summary>
<Serializable()> Public Class ProductOverflowException
    Inherits ProductException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductCondition As String)
        ' Example: New ProductOverflowException("Stock > max") has the message "Product Overflow"
        ' and OverflowCondition "Stock > max".
        MyBase.New("Product Overflow")
        m_Condition = ProductCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProductGroup. It is parameterless.
''' </summary>
<Serializable()> Public Class NoCurrentProductGroupException
    Inherits ProductGroupException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProductGroup")
    End Sub
End Class

''' <summary>
''' Family root for ProductGroup. It forwards any text it is given to DShopaidException.
''' </summary>
<Serializable()> Public Class ProductGroupException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProductGroup, with its condition exposed read-only as FailedCondition.
''' </summary>
<Serializable()> Public Class ProductGroupNotFoundException
    Inherits ProductGroupException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "GroupID = 8" is returned; an empty value gives the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductGroupCondition As String)
        MyBase.New("ProductGroup Not Found")
        m_Condition = ProductGroupCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProductGroup. It is a separate type from the NotFound exception, and each must be
''' caught separately or through the family base.
''' </summary>
<Serializable()> Public Class ProductGroupOverflowException
    Inherits ProductGroupException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductGroupCondition As String)
        ' Message fixed as "ProductGroup Overflow".
        MyBase.New("ProductGroup Overflow")
        m_Condition = ProductGroupCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProductLocationLink. It holds no condition.
''' </summary>
<Serializable()> Public Class NoCurrentProductLocationLinkException
    Inherits ProductLocationLinkException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProductLocationLink")
    End Sub
End Class

''' <summary>
''' ProductLocationLink family base. Any subtype thrown is caught by a handler for this type.
''' </summary>
<Serializable()> Public Class ProductLocationLinkException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProductLocationLink. FailedCondition returns the thrower's text or the placeholder.
''' </summary>
<Serializable()> Public Class ProductLocationLinkNotFoundException
    Inherits ProductLocationLinkException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "Location = Shelf 2" is returned as given.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductLocationLinkCondition As String)
        ' The base is built with the fixed text before the condition is recorded.
        MyBase.New("ProductLocationLink Not Found")
        m_Condition = ProductLocationLinkCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProductLocationLink, with the condition read through OverflowCondition.
''' </summary>
<Serializable()> Public Class ProductLocationLinkOverflowException
    Inherits ProductLocationLinkException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductLocationLinkCondition As String)
        ' Example: New ProductLocationLinkOverflowException("Links 50") gives OverflowCondition
        ' "Links 50".
        MyBase.New("ProductLocationLink Overflow")
        m_Condition = ProductLocationLinkCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProductRateGroup. It takes no arguments.
''' </summary>
<Serializable()> Public Class NoCurrentProductRateGroupException
    Inherits ProductRateGroupException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProductRateGroup")
    End Sub
End Class

''' <summary>
''' Family base for ProductRateGroup, which passes free message text up unchanged.
''' </summary>
<Serializable()> Public Class ProductRateGroupException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProductRateGroup. The condition is stored once, in the constructor.
''' </summary>
<Serializable()> Public Class ProductRateGroupNotFoundException
    Inherits ProductRateGroupException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: stored "RateGroup = B" is returned; stored Nothing yields the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductRateGroupCondition As String)
        MyBase.New("ProductRateGroup Not Found")
        m_Condition = ProductRateGroupCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProductRateGroup. It shares its structure with the NotFound type but no code.
''' </summary>
<Serializable()> Public Class ProductRateGroupOverflowException
    Inherits ProductRateGroupException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductRateGroupCondition As String)
        ' The fixed text "ProductRateGroup Overflow" is always the message of this type.
        MyBase.New("ProductRateGroup Overflow")
        m_Condition = ProductRateGroupCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProductSaleInformation, holding only its fixed message.
''' </summary>
<Serializable()> Public Class NoCurrentProductSaleInformationException
    Inherits ProductSaleInformationException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProductSaleInformation")
    End Sub
End Class

''' <summary>
''' ProductSaleInformation family root. Its Catch should follow any Catch blocks for its subtypes.
''' </summary>
<Serializable()> Public Class ProductSaleInformationException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProductSaleInformation. FailedCondition is never Nothing when read.
''' </summary>
<Serializable()> Public Class ProductSaleInformationNotFoundException
    Inherits ProductSaleInformationException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "SaleNo = 101" is returned; an empty condition returns the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductSaleInformationCondition As String)
        MyBase.New("ProductSaleInformation Not Found")
        m_Condition = ProductSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProductSaleInformation, read through OverflowCondition.
''' </summary>
<Serializable()> Public Class ProductSaleInformationOverflowException
    Inherits ProductSaleInformationException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductSaleInformationCondition As String)
        MyBase.New("ProductSaleInformation Overflow")
        m_Condition = ProductSaleInformationCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProductStrength. It has no constructor arguments.
''' </summary>
<Serializable()> Public Class NoCurrentProductStrengthException
    Inherits ProductStrengthException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProductStrength")
    End Sub
End Class

''' <summary>
''' Family base for ProductStrength, forwarding text to DShopaidException.
''' </summary>
<Serializable()> Public Class ProductStrengthException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProductStrength. Its condition is kept apart from the message.
''' </summary>
<Serializable()> Public Class ProductStrengthNotFoundException
    Inherits ProductStrengthException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "Strength = 500mg" is returned unchanged.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductStrengthCondition As String)
        MyBase.New("ProductStrength Not Found")
        m_Condition = ProductStrengthCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProductStrength. A handler for the NotFound type does not catch it.
''' </summary>
<Serializable()> Public Class ProductStrengthOverflowException
    Inherits ProductStrengthException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductStrengthCondition As String)
        ' Fixed message "ProductStrength Overflow"; the argument is stored afterwards.
        MyBase.New("ProductStrength Overflow")
        m_Condition = ProductStrengthCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProductTrans. It is thrown without arguments.
''' </summary>
<Serializable()> Public Class NoCurrentProductTransException
    Inherits ProductTransException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProductTrans")
    End Sub
End Class

''' <summary>
''' ProductTrans family base. A Catch here handles its three subtypes.
''' </summary>
<Serializable()> Public Class ProductTransException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProductTrans, with its condition exposed read-only.
''' </summary>
<Serializable()> Public Class ProductTransNotFoundException
    Inherits ProductTransException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: stored "TransID = 77" is returned; Nothing or "" yields the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProductTransCondition As String)
        MyBase.New("ProductTrans Not Found")
        m_Condition = ProductTransCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProductTrans, with the same fallback behaviour as the NotFound type.
''' </summary>
<Serializable()> Public Class ProductTransOverflowException
    Inherits ProductTransException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProductTransCondition As String)
        ' Example: New ProductTransOverflowException("Qty 9999") keeps "Qty 9999" as
        ' OverflowCondition.
        MyBase.New("ProductTrans Overflow")
        m_Condition = ProductTransCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProformaBillPayments. It carries only its fixed message.
''' </summary>
<Serializable()> Public Class NoCurrentProformaBillPaymentsException
    Inherits ProformaBillPaymentsException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProformaBillPayments")
    End Sub
End Class

''' <summary>
''' Family base for ProformaBillPayments. It is the only constructor in this family that takes free
''' text.
''' </summary>
<Serializable()> Public Class ProformaBillPaymentsException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProformaBillPayments. The condition text is whatever the thrower supplied.
''' </summary>
<Serializable()> Public Class ProformaBillPaymentsNotFoundException
    Inherits ProformaBillPaymentsException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "BillNo = 5" comes back unchanged from FailedCondition.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProformaBillPaymentsCondition As String)
        MyBase.New("ProformaBillPayments Not Found")
        m_Condition = ProformaBillPaymentsCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProformaBillPayments, read through OverflowCondition.
''' </summary>
<Serializable()> Public Class ProformaBillPaymentsOverflowException
    Inherits ProformaBillPaymentsException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProformaBillPaymentsCondition As String)
        ' Message fixed as "ProformaBillPayments Overflow".
        MyBase.New("ProformaBillPayments Overflow")
        m_Condition = ProformaBillPaymentsCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProformaProductSaleInformation, built with no arguments.
''' </summary>
<Serializable()> Public Class NoCurrentProformaProductSaleInformationException
    Inherits ProformaProductSaleInformationException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProformaProductSaleInformation")
    End Sub
End Class

''' <summary>
''' ProformaProductSaleInformation family root. Catch it after any of its subtypes that need their
''' own handling.
''' </summary>
<Serializable()> Public Class ProformaProductSaleInformationException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProformaProductSaleInformation. Its condition is stored once and never changed.
''' </summary>
<Serializable()> Public Class ProformaProductSaleInformationNotFoundException
    Inherits ProformaProductSaleInformationException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: stored "Item 3" is returned; stored Nothing gives the placeholder.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProformaProductSaleInformationCondition As String)
        MyBase.New("ProformaProductSaleInformation Not Found")
        m_Condition = ProformaProductSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProformaProductSaleInformation. It differs from the NotFound type only in message
''' and property name.
''' </summary>
<Serializable()> Public Class ProformaProductSaleInformationOverflowException
    Inherits ProformaProductSaleInformationException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProformaProductSaleInformationCondition As String)
        ' Example: New ProformaProductSaleInformationOverflowException("Items 200") has
        ' OverflowCondition "Items 200".
        MyBase.New("ProformaProductSaleInformation Overflow")
        m_Condition = ProformaProductSaleInformationCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProformaSaleInformation. It holds no condition.
''' </summary>
<Serializable()> Public Class NoCurrentProformaSaleInformationException
    Inherits ProformaSaleInformationException
    '**********************************************************
    Public Sub New()
        MyBase.New("No Current ProformaSaleInformation")
    End Sub
End Class

''' <summary>
''' Family base for ProformaSaleInformation, forwarding any text to DShopaidException.
''' </summary>
<Serializable()> Public Class ProformaSaleInformationException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' NotFound for ProformaSaleInformation. FailedCondition returns text in every case.
''' </summary>
<Serializable()> Public Class ProformaSaleInformationNotFoundException
    Inherits ProformaSaleInformationException
    '**********************************************************
    Private m_Condition As String
    '***********************************
    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: "ProformaNo = 20" is returned as given.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '**************************************************************************
    Public Sub New(ByVal ProformaSaleInformationCondition As String)
        MyBase.New("ProformaSaleInformation Not Found")
        m_Condition = ProformaSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Overflow for ProformaSaleInformation. A Catch on the family base also catches it.
''' </summary>
<Serializable()> Public Class ProformaSaleInformationOverflowException
    Inherits ProformaSaleInformationException
    '*************************************************************************
    Private m_Condition As String
    '************************************************************************
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property
    '*************************************************************************
    Public Sub New(ByVal ProformaSaleInformationCondition As String)
        ' The fixed text "ProformaSaleInformation Overflow" goes up through the family base.
        MyBase.New("ProformaSaleInformation Overflow")
        m_Condition = ProformaSaleInformationCondition
    End Sub
End Class


''' <summary>
''' NoCurrent type for ProformaSalesCreditDebitInfo. It is parameterless and carries only its
''' message.
''' </summary>
<Serializable()> Public Class NoCurrentProformaSalesCreditDebitInfoException
    Inherits ProformaSalesCreditDebitInfoException
    '**********************************************************
    Public Sub New()
        ' The message "No Current ProformaSalesCreditDebitInfo" is fixed for every instance.
        MyBase.New("No Current ProformaSalesCreditDebitInfo")
    End Sub
End Class

''' <summary>
''' Family base for ProformaSalesCreditDebitInfo. A Catch on it takes
''' NoCurrentProformaSalesCreditDebitInfoException too.
''' </summary>
<Serializable()> Public Class ProformaSalesCreditDebitInfoException
    Inherits DShopaidException
    '**********************************************************
    Public Sub New(ByVal Message As String)
        ' Forwards the caller's text unchanged to DShopaidException.
        MyBase.New(Message)
    End Sub
End Class
