' Defines serializable exception types, one group per data entity, all descending from
' DShopaidException, so callers can catch a single entity's failures or every entity's failures at
' once. Most groups have a message-only parent class and three subclasses: one for when there is
' no current record, one for a lookup that fails, and one for an overflow. Each subclass fixes its
' own message text and passes it up its constructor chain. The not-found and overflow types also
' keep the caller's condition string and expose it through a getter that returns a fixed fallback
' sentence when no condition was given. The ProcessedCCN group has only its overflow type, built
' on ProcessedCCNException.
Imports Fennoren

#Region "ProcessedCCNOverflowException"
''' <summary>
''' Raised for a ProcessedCCN overflow. It derives from ProcessedCCNException, so a Catch of that
''' type also catches it, and it has no no-current or not-found sibling.
''' </summary>
<Serializable()> Public Class ProcessedCCNOverflowException
    Inherits ProcessedCCNException
    ''' <summary>
    ''' Holds the condition exactly as it was passed to the constructor. Only the constructor
    ''' assigns it, so each instance carries one fixed condition for its whole life.
    ''' </summary>
    Private m_Condition As String

    ''' <summary>
    ''' Read-only access to the stored condition. It never returns an empty string, so handlers can
    ''' log it without checking first.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Visual Basic's <> on strings treats Nothing as an empty string, so both a Nothing
            ' and an empty argument fall through to the fallback text. For example, New
            ' ProcessedCCNOverflowException("") reports "Condition not specified in the
            ' exception".
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' The message sent to the parent is always the same, so two instances of this type differ only
    ''' in the condition they store.
    ''' </summary>
    Public Sub New(ByVal ProcessedCCNCondition As String)
        MyBase.New("ProcessedCCN Overflow")
        m_Condition = ProcessedCCNCondition
    End Sub
End Class
#End Region

#Region "ProcessedCustomerOrderInfo Exceptions"
''' <summary>
''' Thrown when code expects a current ProcessedCustomerOrderInfo and there is none. It takes no
''' arguments, so the fixed message is all it carries.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedCustomerOrderInfoException
    Inherits ProcessedCustomerOrderInfoException
    Public Sub New()
        MyBase.New("No Current ProcessedCustomerOrderInfo")
    End Sub
End Class

''' <summary>
''' Common parent of the three ProcessedCustomerOrderInfo types, so catching it handles all of them.
''' Visual Basic resolves inheritance regardless of declaration order, which lets the subclass above
''' appear before this class.
''' </summary>
<Serializable()> Public Class ProcessedCustomerOrderInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        ' Forwards the message unchanged. Each subclass in this group calls this constructor with
        ' its own fixed text, not with caller input.
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Signals a failed lookup. The caller describes the search that matched nothing, and that text is
''' exposed through FailedCondition.
''' </summary>
<Serializable()> Public Class ProcessedCustomerOrderInfoNotFoundException
    Inherits ProcessedCustomerOrderInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition such as "ID=7" comes back exactly as given, with no trimming or
            ' formatting. Only an empty or Nothing value is replaced by the fallback.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedCustomerOrderInfoCondition As String)
        MyBase.New("ProcessedCustomerOrderInfo Not Found")
        m_Condition = ProcessedCustomerOrderInfoCondition
    End Sub
End Class

''' <summary>
''' Overflow counterpart of the not-found type. Its layout is identical except that the getter is
''' named OverflowCondition.
''' </summary>
<Serializable()> Public Class ProcessedCustomerOrderInfoOverflowException
    Inherits ProcessedCustomerOrderInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedCustomerOrderInfoCondition As String)
        MyBase.New("ProcessedCustomerOrderInfo Overflow")
        m_Condition = ProcessedCustomerOrderInfoCondition
    End Sub
End Class
#End Region

#Region "ProcessedDoorDelivery Exceptions"
''' <summary>
''' No-argument type for when no current ProcessedDoorDelivery exists. Its fixed message is the only
''' information it holds.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedDoorDeliveryException
    Inherits ProcessedDoorDeliveryException
    Public Sub New()
        MyBase.New("No Current ProcessedDoorDelivery")
    End Sub
End Class

''' <summary>
''' Group parent. Throwing it directly, with any message, covers a ProcessedDoorDelivery failure
''' that none of the subclasses describes.
''' </summary>
<Serializable()> Public Class ProcessedDoorDeliveryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProcessedDoorDeliveryNotFoundException
    Inherits ProcessedDoorDeliveryException
    ''' <summary>
    ''' Assigned only by the constructor below. A Nothing argument leaves it Nothing, which the
    ''' getter then treats as empty.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedDoorDeliveryCondition As String)
        MyBase.New("ProcessedDoorDelivery Not Found")
        ' The condition is stored after the base constructor runs, because MyBase.New must be the
        ' first statement in a Visual Basic constructor.
        m_Condition = ProcessedDoorDeliveryCondition
    End Sub
End Class

<Serializable()> Public Class ProcessedDoorDeliveryOverflowException
    Inherits ProcessedDoorDeliveryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' The fixed text "ProcessedDoorDelivery Overflow" goes to the parent, and the argument is kept
    ''' separately. Handlers can therefore read the details without parsing the message.
    ''' </summary>
    Public Sub New(ByVal ProcessedDoorDeliveryCondition As String)
        MyBase.New("ProcessedDoorDelivery Overflow")
        m_Condition = ProcessedDoorDeliveryCondition
    End Sub
End Class
#End Region

#Region "ProcessedPODetail Exceptions"
''' <summary>
''' Use when an operation needs a current ProcessedPODetail and none is set.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedPODetailException
    Inherits ProcessedPODetailException
    Public Sub New()
        MyBase.New("No Current ProcessedPODetail")
    End Sub
End Class

<Serializable()> Public Class ProcessedPODetailException
    Inherits DShopaidException
    ''' <summary>
    ''' Passes the message straight to DShopaidException. This is the single point where this
    ''' group's messages enter the shared base.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProcessedPODetailNotFoundException
    Inherits ProcessedPODetailException
    Private m_Condition As String

    ''' <summary>
    ''' Exposes the lookup condition. Its result is always non-empty, either the caller's text or
    ''' the fallback sentence.
    ''' </summary>
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedPODetailCondition As String)
        MyBase.New("ProcessedPODetail Not Found")
        m_Condition = ProcessedPODetailCondition
    End Sub
End Class

<Serializable()> Public Class ProcessedPODetailOverflowException
    Inherits ProcessedPODetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Example: New ProcessedPODetailOverflowException("Qty &gt; 999") passes "ProcessedPODetail
    ''' Overflow" to the parent, and OverflowCondition returns "Qty &gt; 999".
    ''' </summary>
    Public Sub New(ByVal ProcessedPODetailCondition As String)
        MyBase.New("ProcessedPODetail Overflow")
        m_Condition = ProcessedPODetailCondition
    End Sub
End Class
#End Region

#Region "ProcessedPOHeader Exceptions"
''' <summary>
''' The no-current case for ProcessedPOHeader. Nothing is stored beyond the fixed message.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedPOHeaderException
    Inherits ProcessedPOHeaderException
    Public Sub New()
        MyBase.New("No Current ProcessedPOHeader")
    End Sub
End Class

''' <summary>
''' All three ProcessedPOHeader types derive from this class. Catch clauses are tested in order, so
''' put a Catch of this type before a Catch of DShopaidException to handle header failures apart
''' from other entities.
''' </summary>
<Serializable()> Public Class ProcessedPOHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Lookup failure for ProcessedPOHeader. It pairs the fixed "ProcessedPOHeader Not Found" message
''' with whatever condition text the caller built.
''' </summary>
<Serializable()> Public Class ProcessedPOHeaderNotFoundException
    Inherits ProcessedPOHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The caller's exact argument is returned unless it is empty or Nothing, in which case
            ' the fallback sentence is returned.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedPOHeaderCondition As String)
        MyBase.New("ProcessedPOHeader Not Found")
        m_Condition = ProcessedPOHeaderCondition
    End Sub
End Class

''' <summary>
''' Overflow case for ProcessedPOHeader. It stores its condition the same way as the not-found type.
''' </summary>
<Serializable()> Public Class ProcessedPOHeaderOverflowException
    Inherits ProcessedPOHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedPOHeaderCondition As String)
        MyBase.New("ProcessedPOHeader Overflow")
        m_Condition = ProcessedPOHeaderCondition
    End Sub
End Class
#End Region

#Region "ProcessedPOSplitDetail Exceptions"
''' <summary>
''' Raised when no current ProcessedPOSplitDetail is available. It has no condition property, unlike
''' the two types below.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedPOSplitDetailException
    Inherits ProcessedPOSplitDetailException
    Public Sub New()
        MyBase.New("No Current ProcessedPOSplitDetail")
    End Sub
End Class

''' <summary>
''' Parent of the ProcessedPOSplitDetail group. A handler for this type sees the no-current,
''' not-found and overflow cases alike.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProcessedPOSplitDetailNotFoundException
    Inherits ProcessedPOSplitDetailException
    ''' <summary>
    ''' Condition text for the failed search, set once in the constructor and read only through
    ''' FailedCondition.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Sets the fixed message through the parent chain and keeps the argument as the failed
    ''' condition. Any string is accepted, including an empty one.
    ''' </summary>
    Public Sub New(ByVal ProcessedPOSplitDetailCondition As String)
        MyBase.New("ProcessedPOSplitDetail Not Found")
        m_Condition = ProcessedPOSplitDetailCondition
    End Sub
End Class

<Serializable()> Public Class ProcessedPOSplitDetailOverflowException
    Inherits ProcessedPOSplitDetailException
    Private m_Condition As String

    ''' <summary>
    ''' Returns the stored overflow condition, or the fallback sentence when none was supplied.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedPOSplitDetailCondition As String)
        MyBase.New("ProcessedPOSplitDetail Overflow")
        m_Condition = ProcessedPOSplitDetailCondition
    End Sub
End Class
#End Region

#Region "ProcessedPOSplitHeader Exceptions"
''' <summary>
''' Fixed-message type for the missing current ProcessedPOSplitHeader.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedPOSplitHeaderException
    Inherits ProcessedPOSplitHeaderException
    Public Sub New()
        MyBase.New("No Current ProcessedPOSplitHeader")
    End Sub
End Class

''' <summary>
''' Derives from DShopaidException, so code that catches that type also receives every
''' ProcessedPOSplitHeader failure.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProcessedPOSplitHeaderNotFoundException
    Inherits ProcessedPOSplitHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' If the constructor was given "" or Nothing, this property returns "Condition not
            ' specified in the exception" instead.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedPOSplitHeaderCondition As String)
        MyBase.New("ProcessedPOSplitHeader Not Found")
        m_Condition = ProcessedPOSplitHeaderCondition
    End Sub
End Class

''' <summary>
''' Overflow type for ProcessedPOSplitHeader. Its message is fixed, and the condition says what
''' exceeded its bounds.
''' </summary>
<Serializable()> Public Class ProcessedPOSplitHeaderOverflowException
    Inherits ProcessedPOSplitHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedPOSplitHeaderCondition As String)
        MyBase.New("ProcessedPOSplitHeader Overflow")
        ' Stored without copying or validation. The getter above is the only place the value is
        ' checked.
        m_Condition = ProcessedPOSplitHeaderCondition
    End Sub
End Class
#End Region

#Region "ProcessedSupplierDCDetail Exceptions"
''' <summary>
''' Thrown when no current ProcessedSupplierDCDetail exists. It needs no constructor arguments.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedSupplierDCDetailException
    Inherits ProcessedSupplierDCDetailException
    Public Sub New()
        MyBase.New("No Current ProcessedSupplierDCDetail")
    End Sub
End Class

''' <summary>
''' Group parent with a message-only constructor. Its subclasses decide the wording, so a message
''' raised from them always names the entity.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The caller-supplied condition explains which ProcessedSupplierDCDetail lookup matched nothing.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCDetailNotFoundException
    Inherits ProcessedSupplierDCDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedSupplierDCDetailCondition As String)
        MyBase.New("ProcessedSupplierDCDetail Not Found")
        m_Condition = ProcessedSupplierDCDetailCondition
    End Sub
End Class

<Serializable()> Public Class ProcessedSupplierDCDetailOverflowException
    Inherits ProcessedSupplierDCDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' With a non-empty condition, that exact string is returned; otherwise the fallback
            ' sentence is returned.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedSupplierDCDetailCondition As String)
        MyBase.New("ProcessedSupplierDCDetail Overflow")
        m_Condition = ProcessedSupplierDCDetailCondition
    End Sub
End Class
#End Region

#Region "ProcessedSupplierDCHeader Exceptions"
''' <summary>
''' No current ProcessedSupplierDCHeader. It has the same shape as every other no-current type in
''' this file.
''' </summary>
<Serializable()> Public Class NoCurrentProcessedSupplierDCHeaderException
    Inherits ProcessedSupplierDCHeaderException
    Public Sub New()
        MyBase.New("No Current ProcessedSupplierDCHeader")
    End Sub
End Class

''' <summary>
''' Catching this class covers all three ProcessedSupplierDCHeader subclasses without catching other
''' entities' exceptions.
''' </summary>
<Serializable()> Public Class ProcessedSupplierDCHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProcessedSupplierDCHeaderNotFoundException
    Inherits ProcessedSupplierDCHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProcessedSupplierDCHeaderCondition As String)
        ' The not-found message is fixed here. Callers cannot change it, only the condition.
        MyBase.New("ProcessedSupplierDCHeader Not Found")
        m_Condition = ProcessedSupplierDCHeaderCondition
    End Sub
End Class

<Serializable()> Public Class ProcessedSupplierDCHeaderOverflowException
    Inherits ProcessedSupplierDCHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Stores the overflow condition after the parent receives "ProcessedSupplierDCHeader
    ''' Overflow".
    ''' </summary>
    Public Sub New(ByVal ProcessedSupplierDCHeaderCondition As String)
        MyBase.New("ProcessedSupplierDCHeader Overflow")
        m_Condition = ProcessedSupplierDCHeaderCondition
    End Sub
End Class
#End Region

#Region "Product4Menu Exceptions"
''' <summary>
''' Used when an operation needs a current Product4Menu and none is set.
''' </summary>
<Serializable()> Public Class NoCurrentProduct4MenuException
    Inherits Product4MenuException
    Public Sub New()
        MyBase.New("No Current Product4Menu")
    End Sub
End Class

''' <summary>
''' Parent of the Product4Menu group, and a direct child of DShopaidException.
''' </summary>
<Serializable()> Public Class Product4MenuException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class Product4MenuNotFoundException
    Inherits Product4MenuException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The same fallback rule as every condition getter in this file: empty or Nothing
            ' becomes the fixed sentence, and anything else is returned unchanged.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal Product4MenuCondition As String)
        MyBase.New("Product4Menu Not Found")
        m_Condition = Product4MenuCondition
    End Sub
End Class

''' <summary>
''' Overflow variant for Product4Menu. It carries its condition in its own private field rather than
''' one shared with the not-found type.
''' </summary>
<Serializable()> Public Class Product4MenuOverflowException
    Inherits Product4MenuException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal Product4MenuCondition As String)
        MyBase.New("Product4Menu Overflow")
        m_Condition = Product4MenuCondition
    End Sub
End Class
#End Region

#Region "ProductAttributeValueException"
''' <summary>
''' Fixed-message type for a missing current ProductAttributeValue.
''' </summary>
<Serializable()> Public Class NoCurrentProductAttributeValueException
    Inherits ProductAttributeValueException
    Public Sub New()
        MyBase.New("No Current ProductAttributeValue")
    End Sub
End Class

''' <summary>
''' Group parent for ProductAttributeValue. The three subclasses each pass a constant message to it.
''' </summary>
<Serializable()> Public Class ProductAttributeValueException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductAttributeValueNotFoundException
    Inherits ProductAttributeValueException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Example: New ProductAttributeValueNotFoundException("Code=ABC") gives FailedCondition
    ''' "Code=ABC", while the message passed up is always "ProductAttributeValue Not Found".
    ''' </summary>
    Public Sub New(ByVal ProductAttributeValueCondition As String)
        MyBase.New("ProductAttributeValue Not Found")
        m_Condition = ProductAttributeValueCondition
    End Sub
End Class

<Serializable()> Public Class ProductAttributeValueOverflowException
    Inherits ProductAttributeValueException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor for ProductAttributeValue. The condition argument may be any string,
    ''' with the empty case handled by the getter.
    ''' </summary>
    Public Sub New(ByVal ProductAttributeValueCondition As String)
        MyBase.New("ProductAttributeValue Overflow")
        m_Condition = ProductAttributeValueCondition
    End Sub
End Class
#End Region

#Region "ProductDrugOverflowException"
''' <summary>
''' Raised when there is no current ProductDrug.
''' </summary>
<Serializable()> Public Class NoCurrentProductDrugException
    Inherits ProductDrugException
    Public Sub New()
        MyBase.New("No Current ProductDrug")
    End Sub
End Class

''' <summary>
''' ProductDrug group parent. Its region is labelled for the overflow type, but it holds all four
''' ProductDrug classes.
''' </summary>
<Serializable()> Public Class ProductDrugException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductDrugNotFoundException
    Inherits ProductDrugException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored lookup condition when it has text, and otherwise the fallback
            ' sentence.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductDrugCondition As String)
        MyBase.New("ProductDrug Not Found")
        m_Condition = ProductDrugCondition
    End Sub
End Class

<Serializable()> Public Class ProductDrugOverflowException
    Inherits ProductDrugException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor for ProductDrug. The parent gets a constant message, and the argument
    ''' is kept for OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal ProductDrugCondition As String)
        MyBase.New("ProductDrug Overflow")
        m_Condition = ProductDrugCondition
    End Sub
End Class
#End Region

#Region "ProductEnquiryException"
''' <summary>
''' The no-current case for ProductEnquiry.
''' </summary>
<Serializable()> Public Class NoCurrentProductEnquiryException
    Inherits ProductEnquiryException
    Public Sub New()
        MyBase.New("No Current ProductEnquiry")
    End Sub
End Class

''' <summary>
''' Derives from DShopaidException, so ProductEnquiry errors share handling with every other group
''' here unless caught first at this level.
''' </summary>
<Serializable()> Public Class ProductEnquiryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductEnquiryNotFoundException
    Inherits ProductEnquiryException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductEnquiryCondition As String)
        ' The constant not-found message goes up first, then the condition is saved in the field
        ' the getter reads.
        MyBase.New("ProductEnquiry Not Found")
        m_Condition = ProductEnquiryCondition
    End Sub
End Class

<Serializable()> Public Class ProductEnquiryOverflowException
    Inherits ProductEnquiryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Non-empty conditions pass through unchanged, and empty or Nothing ones yield the
            ' fallback.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductEnquiryCondition As String)
        MyBase.New("ProductEnquiry Overflow")
        m_Condition = ProductEnquiryCondition
    End Sub
End Class
#End Region

#Region "ProductExceptions"
''' <summary>
''' Thrown when there is no current Product, with a fixed message and no other data.
''' </summary>
<Serializable()> Public Class NoCurrentProductException
    Inherits ProductException
    Public Sub New()
        MyBase.New("No Current Product")
    End Sub
End Class

''' <summary>
''' Parent of the Product group. Catching it handles ProductNotFoundException and
''' ProductOverflowException as well as the no-current case.
''' </summary>
<Serializable()> Public Class ProductException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductNotFoundException
    Inherits ProductException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Example: New ProductNotFoundException(Nothing) still builds normally, and its
    ''' FailedCondition then returns the fallback sentence.
    ''' </summary>
    Public Sub New(ByVal ProductCondition As String)
        MyBase.New("Product Not Found")
        m_Condition = ProductCondition
    End Sub
End Class

<Serializable()> Public Class ProductOverflowException
    Inherits ProductException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor for Product, following the same two-step pattern of a fixed message and
    ''' a stored condition.
    ''' </summary>
    Public Sub New(ByVal ProductCondition As String)
        MyBase.New("Product Overflow")
        m_Condition = ProductCondition
    End Sub
End Class
#End Region

#Region "ProductGroupException"
''' <summary>
''' No current ProductGroup.
''' </summary>
<Serializable()> Public Class NoCurrentProductGroupException
    Inherits ProductGroupException
    Public Sub New()
        MyBase.New("No Current ProductGroup")
    End Sub
End Class

''' <summary>
''' ProductGroup parent. Throw it with a custom message for failures that fit none of the three
''' subclasses.
''' </summary>
<Serializable()> Public Class ProductGroupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductGroupNotFoundException
    Inherits ProductGroupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the caller's text or the fallback. Reading it has no side effects and can be
            ' repeated.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductGroupCondition As String)
        MyBase.New("ProductGroup Not Found")
        m_Condition = ProductGroupCondition
    End Sub
End Class

<Serializable()> Public Class ProductGroupOverflowException
    Inherits ProductGroupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Stores the ProductGroup overflow condition after the fixed message is passed up.
    ''' </summary>
    Public Sub New(ByVal ProductGroupCondition As String)
        MyBase.New("ProductGroup Overflow")
        m_Condition = ProductGroupCondition
    End Sub
End Class
#End Region

#Region "ProductionCentreException"
''' <summary>
''' Raised when no current ProductionCentre is set.
''' </summary>
<Serializable()> Public Class NoCurrentProductionCentreException
    Inherits ProductionCentreException
    Public Sub New()
        MyBase.New("No Current ProductionCentre")
    End Sub
End Class

''' <summary>
''' Group parent for ProductionCentre, directly under DShopaidException.
''' </summary>
<Serializable()> Public Class ProductionCentreException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductionCentreNotFoundException
    Inherits ProductionCentreException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback covers the empty and Nothing cases, so callers always get readable
            ' text.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductionCentreCondition As String)
        MyBase.New("ProductionCentre Not Found")
        m_Condition = ProductionCentreCondition
    End Sub
End Class

''' <summary>
''' ProductionCentre overflow, carrying its own condition string.
''' </summary>
<Serializable()> Public Class ProductionCentreOverflowException
    Inherits ProductionCentreException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductionCentreCondition As String)
        MyBase.New("ProductionCentre Overflow")
        m_Condition = ProductionCentreCondition
    End Sub
End Class
#End Region

#Region "ProductLocationLinkExceptions"
''' <summary>
''' No current ProductLocationLink.
''' </summary>
<Serializable()> Public Class NoCurrentProductLocationLinkException
    Inherits ProductLocationLinkException
    Public Sub New()
        MyBase.New("No Current ProductLocationLink")
    End Sub
End Class

''' <summary>
''' ProductLocationLink parent. Catching it separates link failures from the other groups'
''' exceptions.
''' </summary>
<Serializable()> Public Class ProductLocationLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductLocationLinkNotFoundException
    Inherits ProductLocationLinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Takes the description of the failed ProductLocationLink search and keeps it for
    ''' FailedCondition.
    ''' </summary>
    Public Sub New(ByVal ProductLocationLinkCondition As String)
        MyBase.New("ProductLocationLink Not Found")
        m_Condition = ProductLocationLinkCondition
    End Sub
End Class

<Serializable()> Public Class ProductLocationLinkOverflowException
    Inherits ProductLocationLinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The stored overflow condition is returned as is, unless it is empty, in which case
            ' the fallback is returned.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductLocationLinkCondition As String)
        MyBase.New("ProductLocationLink Overflow")
        m_Condition = ProductLocationLinkCondition
    End Sub
End Class
#End Region

#Region "ProductModifierDetailException"
''' <summary>
''' Raised when no current ProductModifierDetail exists.
''' </summary>
<Serializable()> Public Class NoCurrentProductModifierDetailException
    Inherits ProductModifierDetailException
    Public Sub New()
        MyBase.New("No Current ProductModifierDetail")
    End Sub
End Class

''' <summary>
''' ProductModifierDetail parent. The message it receives is fixed text from a subclass or the
''' caller's own text.
''' </summary>
<Serializable()> Public Class ProductModifierDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductModifierDetailNotFoundException
    Inherits ProductModifierDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition, or the fallback when it is empty or Nothing.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductModifierDetailCondition As String)
        MyBase.New("ProductModifierDetail Not Found")
        m_Condition = ProductModifierDetailCondition
    End Sub
End Class

<Serializable()> Public Class ProductModifierDetailOverflowException
    Inherits ProductModifierDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor for ProductModifierDetail. The condition is the only per-instance data
    ''' it keeps.
    ''' </summary>
    Public Sub New(ByVal ProductModifierDetailCondition As String)
        MyBase.New("ProductModifierDetail Overflow")
        m_Condition = ProductModifierDetailCondition
    End Sub
End Class
#End Region

#Region "ProductModifierHeaderOverflowException"
''' <summary>
''' No current ProductModifierHeader. Its region is labelled for the overflow type, but it holds all
''' four ProductModifierHeader classes.
''' </summary>
<Serializable()> Public Class NoCurrentProductModifierHeaderException
    Inherits ProductModifierHeaderException
    Public Sub New()
        MyBase.New("No Current ProductModifierHeader")
    End Sub
End Class

''' <summary>
''' ProductModifierHeader parent, so one Catch of it handles every failure in this group.
''' </summary>
<Serializable()> Public Class ProductModifierHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductModifierHeaderNotFoundException
    Inherits ProductModifierHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' The caller's condition is stored unchanged, and the not-found message stays constant.
    ''' </summary>
    Public Sub New(ByVal ProductModifierHeaderCondition As String)
        MyBase.New("ProductModifierHeader Not Found")
        m_Condition = ProductModifierHeaderCondition
    End Sub
End Class

<Serializable()> Public Class ProductModifierHeaderOverflowException
    Inherits ProductModifierHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The same fallback rule applies here as in the not-found getter.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductModifierHeaderCondition As String)
        MyBase.New("ProductModifierHeader Overflow")
        m_Condition = ProductModifierHeaderCondition
    End Sub
End Class
#End Region

#Region "ProductOrderAttributeLink Exceptions"
''' <summary>
''' No current ProductOrderAttributeLink.
''' </summary>
<Serializable()> Public Class NoCurrentProductOrderAttributeLinkException
    Inherits ProductOrderAttributeLinkException
    Public Sub New()
        MyBase.New("No Current ProductOrderAttributeLink")
    End Sub
End Class

''' <summary>
''' Parent of the ProductOrderAttributeLink group, which derives from DShopaidException.
''' </summary>
<Serializable()> Public Class ProductOrderAttributeLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductOrderAttributeLinkNotFoundException
    Inherits ProductOrderAttributeLinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the failed-lookup condition, substituting the fallback sentence when none
            ' was given.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductOrderAttributeLinkCondition As String)
        MyBase.New("ProductOrderAttributeLink Not Found")
        m_Condition = ProductOrderAttributeLinkCondition
    End Sub
End Class

<Serializable()> Public Class ProductOrderAttributeLinkOverflowException
    Inherits ProductOrderAttributeLinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor for ProductOrderAttributeLink: it passes a fixed message up and stores
    ''' the condition.
    ''' </summary>
    Public Sub New(ByVal ProductOrderAttributeLinkCondition As String)
        MyBase.New("ProductOrderAttributeLink Overflow")
        m_Condition = ProductOrderAttributeLinkCondition
    End Sub
End Class
#End Region

#Region "ProductOrderAttributeMaster Exceptions"
''' <summary>
''' Raised when no current ProductOrderAttributeMaster exists.
''' </summary>
<Serializable()> Public Class NoCurrentProductOrderAttributeMasterException
    Inherits ProductOrderAttributeMasterException
    Public Sub New()
        MyBase.New("No Current ProductOrderAttributeMaster")
    End Sub
End Class

''' <summary>
''' ProductOrderAttributeMaster parent, which any of its three subclasses can be caught as.
''' </summary>
<Serializable()> Public Class ProductOrderAttributeMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductOrderAttributeMasterNotFoundException
    Inherits ProductOrderAttributeMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Example: New ProductOrderAttributeMasterNotFoundException("Name='Size'") keeps "Name='Size'"
    ''' as the failed condition.
    ''' </summary>
    Public Sub New(ByVal ProductOrderAttributeMasterCondition As String)
        MyBase.New("ProductOrderAttributeMaster Not Found")
        m_Condition = ProductOrderAttributeMasterCondition
    End Sub
End Class

<Serializable()> Public Class ProductOrderAttributeMasterOverflowException
    Inherits ProductOrderAttributeMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' An empty or Nothing condition gives "Condition not specified in the exception"; any
            ' other value is returned unchanged.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductOrderAttributeMasterCondition As String)
        MyBase.New("ProductOrderAttributeMaster Overflow")
        m_Condition = ProductOrderAttributeMasterCondition
    End Sub
End Class
#End Region

#Region "ProductOrderAttributeValue Exceptions"
''' <summary>
''' No current ProductOrderAttributeValue, with the fixed message only.
''' </summary>
<Serializable()> Public Class NoCurrentProductOrderAttributeValueException
    Inherits ProductOrderAttributeValueException
    Public Sub New()
        MyBase.New("No Current ProductOrderAttributeValue")
    End Sub
End Class

''' <summary>
''' Parent of the last group in the file, following the same message-forwarding pattern as every
''' other group.
''' </summary>
<Serializable()> Public Class ProductOrderAttributeValueException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> Public Class ProductOrderAttributeValueNotFoundException
    Inherits ProductOrderAttributeValueException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored lookup condition, or the fallback sentence when it is empty.
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ProductOrderAttributeValueCondition As String)
        MyBase.New("ProductOrderAttributeValue Not Found")
        m_Condition = ProductOrderAttributeValueCondition
    End Sub
End Class

<Serializable()> Public Class ProductOrderAttributeValueOverflowException
    Inherits ProductOrderAttributeValueException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition
            Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Overflow constructor for ProductOrderAttributeValue. The parent gets
    ''' "ProductOrderAttributeValue Overflow", and OverflowCondition exposes the argument.
    ''' </summary>
    Public Sub New(ByVal ProductOrderAttributeValueCondition As String)
        MyBase.New("ProductOrderAttributeValue Overflow")
        m_Condition = ProductOrderAttributeValueCondition
    End Sub
End Class
#End Region
