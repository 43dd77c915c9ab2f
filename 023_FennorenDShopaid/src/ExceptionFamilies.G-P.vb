' Exception families that the row classes (023 Generic*, 025 Data4Sql) and the desktop helper name
' but that no part builds, written in the one pattern of the existing families (see 009
' MonthEndBatch.vb): <X>Exception over DShopaidException, <X>NotFoundException and
' <X>OverflowException keeping the failed condition, NoCurrent<X>Exception for a row already
' written or deleted. Members an existing family already has, or that no line names, are not written.

#Region " GarmentType "

''' <summary>
''' Declares, for each named record kind, a small tree of serializable exceptions rooted in
''' DShopaidException, so a caller can raise a precise failure and a handler can catch either that
''' exact case or every failure of the kind. Each kind's base class declared here passes a
''' caller-chosen message upward. The NotFound and Overflow classes fix their own message and keep a
''' separate condition string, which FailedCondition or OverflowCondition returns, with placeholder
''' text when the string is Nothing or empty. The NoCurrent classes take no arguments. No state is
''' shared and no call order is needed beyond construction, but a Catch for a kind's base must
''' follow the Catch clauses for its subclasses, or it takes them first.
''' </summary>
<Serializable()> _
Public Class GarmentTypeException
    Inherits DShopaidException
    ''' <summary>
    ''' This is the only constructor, so VB generates no parameterless one. Every raise of this
    ''' type, and every subclass through MyBase.New, must supply message text.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for GarmentTypeException also catches this type, so a handler that wants the condition
''' needs its own Catch placed first.
''' </summary>
<Serializable()> _
Public Class GarmentTypeNotFoundException
    Inherits GarmentTypeException
    ''' <summary>
    ''' Written once in the constructor and never again: the field is private and the property below
    ''' has no setter, so the condition is fixed for the exception's life.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB's <> treats Nothing as equal to "", so both give the placeholder. For example,
            ' "ID = 4" comes back unchanged, while " " (one space) is not empty and is returned as
            ' is.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal GarmentTypeCondition As String)
        ' MyBase.New must be the first statement in a VB constructor, so the base is fully built
        ' before m_Condition is set. The condition never reaches Message, which stays "GarmentType
        ' Not Found".
        MyBase.New("GarmentType Not Found")
        m_Condition = GarmentTypeCondition
    End Sub
End Class

''' <summary>
''' Same shape as the NotFound type, but the text is exposed through OverflowCondition. Code that
''' handles both must test the concrete type before it reads the condition.
''' </summary>
<Serializable()> _
Public Class GarmentTypeOverflowException
    Inherits GarmentTypeException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal GarmentTypeCondition As String)
        ' Message is fixed to "GarmentType Overflow"; the argument is stored only in m_Condition.
        MyBase.New("GarmentType Overflow")
        m_Condition = GarmentTypeCondition
    End Sub
End Class

''' <summary>
''' Carries no condition: the constructor takes nothing and the class adds no property, so one raise
''' cannot be told from another by content.
''' </summary>
<Serializable()> _
Public Class NoCurrentGarmentTypeException
    Inherits GarmentTypeException
    Public Sub New()
        MyBase.New("No Current GarmentType")
    End Sub
End Class

#End Region

#Region " Gender "

<Serializable()> _
Public Class GenderException
    Inherits DShopaidException
    ''' <summary>
    ''' Forwards Message unchanged to DShopaidException's one-String constructor. GenderNotFound,
    ''' GenderOverflow and NoCurrentGender all reach DShopaidException through this call.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is kept apart from Message. Logging only ex.Message records "Gender Not Found"
''' without saying which condition failed.
''' </summary>
<Serializable()> _
Public Class GenderNotFoundException
    Inherits GenderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the stored condition, or the fixed placeholder sentence when it is Nothing
            ' or "". Callers therefore never get Nothing from this property.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal GenderCondition As String)
        MyBase.New("Gender Not Found")
        m_Condition = GenderCondition
    End Sub
End Class

''' <summary>
''' &lt;Serializable()&gt; is repeated on every class because SerializableAttribute is not inherited
''' by derived types.
''' </summary>
<Serializable()> _
Public Class GenderOverflowException
    Inherits GenderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    ''' <summary>
    ''' For example, New GenderOverflowException("ID = 12") gives Message "Gender Overflow" and
    ''' OverflowCondition "ID = 12".
    ''' </summary>
    Public Sub New(ByVal GenderCondition As String)
        MyBase.New("Gender Overflow")
        m_Condition = GenderCondition
    End Sub
End Class

''' <summary>
''' Parameterless, with a fixed message, so the exception itself says nothing about which row was
''' meant.
''' </summary>
<Serializable()> _
Public Class NoCurrentGenderException
    Inherits GenderException
    Public Sub New()
        MyBase.New("No Current Gender")
    End Sub
End Class

#End Region

#Region " GiftCard "

<Serializable()> _
Public Class GiftCardException
    Inherits DShopaidException
    ''' <summary>
    ''' Passes the caller's text through untouched. Unlike the three subclasses, this type lets the
    ''' caller choose the whole message.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Its chain is GiftCardNotFoundException, then GiftCardException, then DShopaidException, so a
''' Catch on either ancestor also receives it.
''' </summary>
<Serializable()> _
Public Class GiftCardNotFoundException
    Inherits GiftCardException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Only the chosen branch of If is evaluated, and the test looks at the stored
            ' condition, not at Message.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal GiftCardCondition As String)
        MyBase.New("GiftCard Not Found")
        m_Condition = GiftCardCondition
    End Sub
End Class

''' <summary>
''' Read the condition through OverflowCondition; this class has no FailedCondition member.
''' </summary>
<Serializable()> _
Public Class GiftCardOverflowException
    Inherits GiftCardException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal GiftCardCondition As String)
        MyBase.New("GiftCard Overflow")
        ' Assigned after the base constructor returns, so nothing the base does during
        ' construction can see this value.
        m_Condition = GiftCardCondition
    End Sub
End Class

''' <summary>
''' Thrown with no argument; the fixed text "No Current GiftCard" is all it carries.
''' </summary>
<Serializable()> _
Public Class NoCurrentGiftCardException
    Inherits GiftCardException
    Public Sub New()
        MyBase.New("No Current GiftCard")
    End Sub
End Class

#End Region

#Region " GiftCardTrans "

<Serializable()> _
Public Class GiftCardTransException
    Inherits DShopaidException
    ''' <summary>
    ''' Every GiftCardTrans subclass in this region funnels its fixed text through this constructor.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for GiftCardException does not catch this type. GiftCardTransException derives directly
''' from DShopaidException, not from GiftCardException.
''' </summary>
<Serializable()> _
Public Class GiftCardTransNotFoundException
    Inherits GiftCardTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 9" is returned as given, and a constructor argument of Nothing
            ' yields "Condition not specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal GiftCardTransCondition As String)
        MyBase.New("GiftCardTrans Not Found")
        m_Condition = GiftCardTransCondition
    End Sub
End Class

''' <summary>
''' Holds its condition in its own private field, separate from the one in
''' GiftCardTransNotFoundException; the two classes share no state.
''' </summary>
<Serializable()> _
Public Class GiftCardTransOverflowException
    Inherits GiftCardTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal GiftCardTransCondition As String)
        ' Message is always "GiftCardTrans Overflow", whatever condition is passed.
        MyBase.New("GiftCardTrans Overflow")
        m_Condition = GiftCardTransCondition
    End Sub
End Class

''' <summary>
''' Takes no arguments, so the raising code cannot attach which GiftCardTrans it expected.
''' </summary>
<Serializable()> _
Public Class NoCurrentGiftCardTransException
    Inherits GiftCardTransException
    Public Sub New()
        MyBase.New("No Current GiftCardTrans")
    End Sub
End Class

#End Region

#Region " GiftCardType "

''' <summary>
''' Only the base type is declared for GiftCardType, so a raiser chooses the message text directly
''' and a handler has no condition property to read.
''' </summary>
<Serializable()> _
Public Class GiftCardTypeException
    Inherits DShopaidException
    ''' <summary>
    ''' The message is the only detail this exception carries.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

#End Region

#Region " InsuranceCoverageGroup "

''' <summary>
''' Root of the InsuranceCoverageGroup types; catching it handles the NotFound, Overflow and
''' NoCurrent cases together.
''' </summary>
<Serializable()> _
Public Class InsuranceCoverageGroupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class InsuranceCoverageGroupNotFoundException
    Inherits InsuranceCoverageGroupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The placeholder stands in for both Nothing and "", because VB string comparison
            ' treats the two as equal.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceCoverageGroupCondition As String)
        ' Message is fixed to "InsuranceCoverageGroup Not Found"; the caller's condition is kept
        ' only in m_Condition.
        MyBase.New("InsuranceCoverageGroup Not Found")
        m_Condition = InsuranceCoverageGroupCondition
    End Sub
End Class

''' <summary>
''' A handler catching InsuranceCoverageGroupException must cast to this type to reach
''' OverflowCondition.
''' </summary>
<Serializable()> _
Public Class InsuranceCoverageGroupOverflowException
    Inherits InsuranceCoverageGroupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceCoverageGroupCondition As String)
        MyBase.New("InsuranceCoverageGroup Overflow")
        m_Condition = InsuranceCoverageGroupCondition
    End Sub
End Class

''' <summary>
''' Constructed without arguments; its message is the fixed string passed on the next line.
''' </summary>
<Serializable()> _
Public Class NoCurrentInsuranceCoverageGroupException
    Inherits InsuranceCoverageGroupException
    Public Sub New()
        MyBase.New("No Current InsuranceCoverageGroup")
    End Sub
End Class

#End Region

#Region " InsuranceDiagnosis "

''' <summary>
''' The message reaches DShopaidException exactly as given, with no prefix added here.
''' </summary>
<Serializable()> _
Public Class InsuranceDiagnosisException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised when an InsuranceDiagnosis lookup matches nothing. Put its Catch before one for
''' InsuranceDiagnosisException, or the broader clause takes it first.
''' </summary>
<Serializable()> _
Public Class InsuranceDiagnosisNotFoundException
    Inherits InsuranceDiagnosisException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The value is not trimmed or reformatted: "  ID = 3 " comes back with its spaces.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceDiagnosisCondition As String)
        MyBase.New("InsuranceDiagnosis Not Found")
        m_Condition = InsuranceDiagnosisCondition
    End Sub
End Class

''' <summary>
''' Same members as the NotFound type except for the property name.
''' </summary>
<Serializable()> _
Public Class InsuranceDiagnosisOverflowException
    Inherits InsuranceDiagnosisException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceDiagnosisCondition As String)
        ' For example, passing "ID = 20" gives Message "InsuranceDiagnosis Overflow" and
        ' OverflowCondition "ID = 20".
        MyBase.New("InsuranceDiagnosis Overflow")
        m_Condition = InsuranceDiagnosisCondition
    End Sub
End Class

''' <summary>
''' A message-only exception; nothing about the row travels with it.
''' </summary>
<Serializable()> _
Public Class NoCurrentInsuranceDiagnosisException
    Inherits InsuranceDiagnosisException
    Public Sub New()
        MyBase.New("No Current InsuranceDiagnosis")
    End Sub
End Class

#End Region

#Region " InsuranceNetwork "

''' <summary>
''' Each subclass below calls this constructor with its own fixed text.
''' </summary>
<Serializable()> _
Public Class InsuranceNetworkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition text appears only through FailedCondition, never in Message or ToString unless a
''' handler adds it.
''' </summary>
<Serializable()> _
Public Class InsuranceNetworkNotFoundException
    Inherits InsuranceNetworkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing: an unset or empty condition becomes the placeholder sentence.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceNetworkCondition As String)
        MyBase.New("InsuranceNetwork Not Found")
        m_Condition = InsuranceNetworkCondition
    End Sub
End Class

''' <summary>
''' Serializable in its own right, because SerializableAttribute does not pass down from
''' InsuranceNetworkException.
''' </summary>
<Serializable()> _
Public Class InsuranceNetworkOverflowException
    Inherits InsuranceNetworkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceNetworkCondition As String)
        ' The base call comes first by VB's rule; the condition is stored only after the base is
        ' built.
        MyBase.New("InsuranceNetwork Overflow")
        m_Condition = InsuranceNetworkCondition
    End Sub
End Class

''' <summary>
''' Takes nothing; raise it when a fixed message is enough.
''' </summary>
<Serializable()> _
Public Class NoCurrentInsuranceNetworkException
    Inherits InsuranceNetworkException
    Public Sub New()
        MyBase.New("No Current InsuranceNetwork")
    End Sub
End Class

#End Region

#Region " InsurancePlan "

''' <summary>
''' The caller's Message passes straight to DShopaidException.
''' </summary>
<Serializable()> _
Public Class InsurancePlanException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catching InsurancePlanException or DShopaidException also catches this; catch it by its own type
''' to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class InsurancePlanNotFoundException
    Inherits InsurancePlanException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 5" is returned unchanged; Nothing or "" gives the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsurancePlanCondition As String)
        MyBase.New("InsurancePlan Not Found")
        m_Condition = InsurancePlanCondition
    End Sub
End Class

''' <summary>
''' Exposes OverflowCondition rather than FailedCondition, so shared handling code must branch on
''' type.
''' </summary>
<Serializable()> _
Public Class InsurancePlanOverflowException
    Inherits InsurancePlanException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsurancePlanCondition As String)
        MyBase.New("InsurancePlan Overflow")
        m_Condition = InsurancePlanCondition
    End Sub
End Class

''' <summary>
''' No condition field and no property: only the fixed message is available.
''' </summary>
<Serializable()> _
Public Class NoCurrentInsurancePlanException
    Inherits InsurancePlanException
    Public Sub New()
        MyBase.New("No Current InsurancePlan")
    End Sub
End Class

#End Region

#Region " InsurancePlanTreatmentLink "

''' <summary>
''' Subclasses below pass fixed texts that start with the exact name InsurancePlanTreatmentLink.
''' </summary>
<Serializable()> _
Public Class InsurancePlanTreatmentLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' This type does not derive from InsurancePlanException; a Catch on that type will not see it.
''' </summary>
<Serializable()> _
Public Class InsurancePlanTreatmentLinkNotFoundException
    Inherits InsurancePlanTreatmentLinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The check looks at the stored condition alone; Message is never consulted.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsurancePlanTreatmentLinkCondition As String)
        MyBase.New("InsurancePlanTreatmentLink Not Found")
        m_Condition = InsurancePlanTreatmentLinkCondition
    End Sub
End Class

''' <summary>
''' Holds its condition privately, so it cannot be changed after the throw.
''' </summary>
<Serializable()> _
Public Class InsurancePlanTreatmentLinkOverflowException
    Inherits InsurancePlanTreatmentLinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsurancePlanTreatmentLinkCondition As String)
        ' Message is fixed to "InsurancePlanTreatmentLink Overflow".
        MyBase.New("InsurancePlanTreatmentLink Overflow")
        m_Condition = InsurancePlanTreatmentLinkCondition
    End Sub
End Class

''' <summary>
''' Parameterless; the handler learns only that no current InsurancePlanTreatmentLink was present.
''' </summary>
<Serializable()> _
Public Class NoCurrentInsurancePlanTreatmentLinkException
    Inherits InsurancePlanTreatmentLinkException
    Public Sub New()
        MyBase.New("No Current InsurancePlanTreatmentLink")
    End Sub
End Class

#End Region

#Region " InsuranceProductDetail "

''' <summary>
''' InsuranceProductDetail declares a base, a NotFound and an Overflow type, but no NoCurrent type.
''' </summary>
<Serializable()> _
Public Class InsuranceProductDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for InsuranceProductDetailException also receives this; order the specific Catch first.
''' </summary>
<Serializable()> _
Public Class InsuranceProductDetailNotFoundException
    Inherits InsuranceProductDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, New InsuranceProductDetailNotFoundException("") returns the
            ' placeholder, while "ID = 1" returns "ID = 1".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceProductDetailCondition As String)
        MyBase.New("InsuranceProductDetail Not Found")
        m_Condition = InsuranceProductDetailCondition
    End Sub
End Class

''' <summary>
''' The condition is read back through OverflowCondition only.
''' </summary>
<Serializable()> _
Public Class InsuranceProductDetailOverflowException
    Inherits InsuranceProductDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceProductDetailCondition As String)
        ' Built in two steps: the base with the fixed text, then the private field with the
        ' argument.
        MyBase.New("InsuranceProductDetail Overflow")
        m_Condition = InsuranceProductDetailCondition
    End Sub
End Class

#End Region

#Region " InsuranceTPA "

''' <summary>
''' The text given here becomes the exception's message through DShopaidException's constructor.
''' </summary>
<Serializable()> _
Public Class InsuranceTPAException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Keeps which InsuranceTPA condition failed apart from the fixed "InsuranceTPA Not Found" message.
''' </summary>
<Serializable()> _
Public Class InsuranceTPANotFoundException
    Inherits InsuranceTPAException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" compare equal under VB's <>, so both fall through to the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceTPACondition As String)
        MyBase.New("InsuranceTPA Not Found")
        m_Condition = InsuranceTPACondition
    End Sub
End Class

''' <summary>
''' A separate class from the NotFound type, so a Catch for one never receives the other.
''' </summary>
<Serializable()> _
Public Class InsuranceTPAOverflowException
    Inherits InsuranceTPAException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceTPACondition As String)
        MyBase.New("InsuranceTPA Overflow")
        m_Condition = InsuranceTPACondition
    End Sub
End Class

''' <summary>
''' Message-only; use the NotFound or Overflow type when the condition must travel.
''' </summary>
<Serializable()> _
Public Class NoCurrentInsuranceTPAException
    Inherits InsuranceTPAException
    Public Sub New()
        MyBase.New("No Current InsuranceTPA")
    End Sub
End Class

#End Region

#Region " InsuranceTreatment "

''' <summary>
''' Root of the InsuranceTreatment types, and itself derived straight from DShopaidException.
''' </summary>
<Serializable()> _
Public Class InsuranceTreatmentException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Its chain runs through InsuranceTreatmentException, so a Catch for either ancestor also receives
''' it.
''' </summary>
<Serializable()> _
Public Class InsuranceTreatmentNotFoundException
    Inherits InsuranceTreatmentException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 30" is returned as written, with no quoting or trimming.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceTreatmentCondition As String)
        MyBase.New("InsuranceTreatment Not Found")
        m_Condition = InsuranceTreatmentCondition
    End Sub
End Class

''' <summary>
''' Same storage and fallback as the NotFound type, with the property named OverflowCondition.
''' </summary>
<Serializable()> _
Public Class InsuranceTreatmentOverflowException
    Inherits InsuranceTreatmentException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InsuranceTreatmentCondition As String)
        MyBase.New("InsuranceTreatment Overflow")
        m_Condition = InsuranceTreatmentCondition
    End Sub
End Class

''' <summary>
''' Fixed text, no arguments, no extra members.
''' </summary>
<Serializable()> _
Public Class NoCurrentInsuranceTreatmentException
    Inherits InsuranceTreatmentException
    Public Sub New()
        MyBase.New("No Current InsuranceTreatment")
    End Sub
End Class

#End Region

#Region " InternalTransferHeader "

''' <summary>
''' Inherits InternalTransferHeaderException, so a Catch for that type, or for its own ancestors,
''' also catches this overflow.
''' </summary>
<Serializable()> _
Public Class InternalTransferHeaderOverflowException
    Inherits InternalTransferHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the condition, or the placeholder when the argument was Nothing or "".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal InternalTransferHeaderCondition As String)
        ' Message is fixed to "InternalTransferHeader Overflow"; the argument is stored only in
        ' the field.
        MyBase.New("InternalTransferHeader Overflow")
        m_Condition = InternalTransferHeaderCondition
    End Sub
End Class

''' <summary>
''' Shares InternalTransferHeaderException as a base with the Overflow type above, so both can be
''' caught together.
''' </summary>
<Serializable()> _
Public Class NoCurrentInternalTransferHeaderException
    Inherits InternalTransferHeaderException
    Public Sub New()
        MyBase.New("No Current InternalTransferHeader")
    End Sub
End Class

#End Region

#Region " KitchenMaster "

''' <summary>
''' Root of the KitchenMaster types; the caller's message goes straight to DShopaidException.
''' </summary>
<Serializable()> _
Public Class KitchenMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition stays in FailedCondition; log it as well as Message to keep the detail.
''' </summary>
<Serializable()> _
Public Class KitchenMasterNotFoundException
    Inherits KitchenMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 2" gives "ID = 2", and an unset condition gives "Condition not
            ' specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal KitchenMasterCondition As String)
        MyBase.New("KitchenMaster Not Found")
        m_Condition = KitchenMasterCondition
    End Sub
End Class

''' <summary>
''' Reads back through OverflowCondition, a different name from the NotFound type's property.
''' </summary>
<Serializable()> _
Public Class KitchenMasterOverflowException
    Inherits KitchenMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal KitchenMasterCondition As String)
        MyBase.New("KitchenMaster Overflow")
        m_Condition = KitchenMasterCondition
    End Sub
End Class

''' <summary>
''' No constructor arguments, so the raising code cannot attach any condition.
''' </summary>
<Serializable()> _
Public Class NoCurrentKitchenMasterException
    Inherits KitchenMasterException
    Public Sub New()
        MyBase.New("No Current KitchenMaster")
    End Sub
End Class

#End Region

#Region " KitchenProductLink "

''' <summary>
''' All three subclasses below pass their fixed messages through this constructor.
''' </summary>
<Serializable()> _
Public Class KitchenProductLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' KitchenProductLinkException derives from DShopaidException, not from KitchenMasterException, so
''' a KitchenMaster Catch does not take this type.
''' </summary>
<Serializable()> _
Public Class KitchenProductLinkNotFoundException
    Inherits KitchenProductLinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The property is read-only and the field private, so the value seen here is always
            ' the one passed to New.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal KitchenProductLinkCondition As String)
        MyBase.New("KitchenProductLink Not Found")
        m_Condition = KitchenProductLinkCondition
    End Sub
End Class

''' <summary>
''' A handler catching KitchenProductLinkException must cast to this type to get OverflowCondition.
''' </summary>
<Serializable()> _
Public Class KitchenProductLinkOverflowException
    Inherits KitchenProductLinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal KitchenProductLinkCondition As String)
        MyBase.New("KitchenProductLink Overflow")
        m_Condition = KitchenProductLinkCondition
    End Sub
End Class

''' <summary>
''' Parameterless; the message "No Current KitchenProductLink" is fixed.
''' </summary>
<Serializable()> _
Public Class NoCurrentKitchenProductLinkException
    Inherits KitchenProductLinkException
    Public Sub New()
        MyBase.New("No Current KitchenProductLink")
    End Sub
End Class

#End Region

#Region " KotModificationDetail "

''' <summary>
''' The message reaches DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class KotModificationDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The name is used as written, KotModificationDetail, both in the type name and in its fixed
''' message.
''' </summary>
<Serializable()> _
Public Class KotModificationDetailNotFoundException
    Inherits KotModificationDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace counts as content: " " is returned, not the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal KotModificationDetailCondition As String)
        MyBase.New("KotModificationDetail Not Found")
        m_Condition = KotModificationDetailCondition
    End Sub
End Class

''' <summary>
''' Holds the condition that triggered the overflow; read it with OverflowCondition.
''' </summary>
<Serializable()> _
Public Class KotModificationDetailOverflowException
    Inherits KotModificationDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal KotModificationDetailCondition As String)
        MyBase.New("KotModificationDetail Overflow")
        m_Condition = KotModificationDetailCondition
    End Sub
End Class

''' <summary>
''' No condition is kept, only the fixed text.
''' </summary>
<Serializable()> _
Public Class NoCurrentKotModificationDetailException
    Inherits KotModificationDetailException
    Public Sub New()
        MyBase.New("No Current KotModificationDetail")
    End Sub
End Class

#End Region

#Region " L_Area "

''' <summary>
''' Root for the L_Area types; catching it handles NotFound, Overflow and NoCurrent alike.
''' </summary>
<Serializable()> _
Public Class L_AreaException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Message is always "L_Area Not Found"; which condition failed is read from FailedCondition.
''' </summary>
<Serializable()> _
Public Class L_AreaNotFoundException
    Inherits L_AreaException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, New L_AreaNotFoundException(Nothing).FailedCondition returns the
            ' placeholder, because Nothing <> "" is False in VB.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_AreaCondition As String)
        MyBase.New("L_Area Not Found")
        m_Condition = L_AreaCondition
    End Sub
End Class

''' <summary>
''' &lt;Serializable()&gt; is repeated here because the attribute is not inherited from
''' L_AreaException.
''' </summary>
<Serializable()> _
Public Class L_AreaOverflowException
    Inherits L_AreaException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_AreaCondition As String)
        MyBase.New("L_Area Overflow")
        m_Condition = L_AreaCondition
    End Sub
End Class

''' <summary>
''' Takes no arguments; nothing identifies the missing row.
''' </summary>
<Serializable()> _
Public Class NoCurrentL_AreaException
    Inherits L_AreaException
    Public Sub New()
        MyBase.New("No Current L_Area")
    End Sub
End Class

#End Region

#Region " L_Batch "

''' <summary>
''' The given message is passed upward untouched.
''' </summary>
<Serializable()> _
Public Class L_BatchException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Place its Catch ahead of one for L_BatchException, or the broader clause takes it first.
''' </summary>
<Serializable()> _
Public Class L_BatchNotFoundException
    Inherits L_BatchException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Only the stored condition is examined; the result never depends on Message.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_BatchCondition As String)
        MyBase.New("L_Batch Not Found")
        m_Condition = L_BatchCondition
    End Sub
End Class

''' <summary>
''' Separate private storage for its condition, fixed once construction ends.
''' </summary>
<Serializable()> _
Public Class L_BatchOverflowException
    Inherits L_BatchException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_BatchCondition As String)
        MyBase.New("L_Batch Overflow")
        m_Condition = L_BatchCondition
    End Sub
End Class

''' <summary>
''' Fixed message, no condition, no extra members.
''' </summary>
<Serializable()> _
Public Class NoCurrentL_BatchException
    Inherits L_BatchException
    Public Sub New()
        MyBase.New("No Current L_Batch")
    End Sub
End Class

#End Region

#Region " L_City "

''' <summary>
''' Each L_City subclass below reaches DShopaidException through this constructor.
''' </summary>
<Serializable()> _
Public Class L_CityException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Records the failed condition separately from the fixed message "L_City Not Found".
''' </summary>
<Serializable()> _
Public Class L_CityNotFoundException
    Inherits L_CityException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 8" comes back unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_CityCondition As String)
        MyBase.New("L_City Not Found")
        m_Condition = L_CityCondition
    End Sub
End Class

''' <summary>
''' Read the condition through OverflowCondition; this class has no FailedCondition member.
''' </summary>
<Serializable()> _
Public Class L_CityOverflowException
    Inherits L_CityException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_CityCondition As String)
        MyBase.New("L_City Overflow")
        m_Condition = L_CityCondition
    End Sub
End Class

''' <summary>
''' Parameterless, so every instance carries the same message.
''' </summary>
<Serializable()> _
Public Class NoCurrentL_CityException
    Inherits L_CityException
    Public Sub New()
        MyBase.New("No Current L_City")
    End Sub
End Class

#End Region

#Region " L_Division "

''' <summary>
''' Root of the L_Division types, derived directly from DShopaidException.
''' </summary>
<Serializable()> _
Public Class L_DivisionException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for L_DivisionException also takes this, so order the specific Catch first.
''' </summary>
<Serializable()> _
Public Class L_DivisionNotFoundException
    Inherits L_DivisionException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns a non-Nothing string in every case: either the condition or the placeholder
            ' sentence.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_DivisionCondition As String)
        MyBase.New("L_Division Not Found")
        m_Condition = L_DivisionCondition
    End Sub
End Class

''' <summary>
''' Same fallback rule as the NotFound type, with a different property name.
''' </summary>
<Serializable()> _
Public Class L_DivisionOverflowException
    Inherits L_DivisionException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_DivisionCondition As String)
        MyBase.New("L_Division Overflow")
        m_Condition = L_DivisionCondition
    End Sub
End Class

''' <summary>
''' Carries only "No Current L_Division".
''' </summary>
<Serializable()> _
Public Class NoCurrentL_DivisionException
    Inherits L_DivisionException
    Public Sub New()
        MyBase.New("No Current L_Division")
    End Sub
End Class

#End Region

#Region " L_Freescheme "

''' <summary>
''' The caller's message goes to DShopaidException without change.
''' </summary>
<Serializable()> _
Public Class L_FreeschemeException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is not merged into Message, so ex.Message alone reads "L_Freescheme Not Found".
''' </summary>
<Serializable()> _
Public Class L_FreeschemeNotFoundException
    Inherits L_FreeschemeException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" gives the placeholder and "ID = 11" gives "ID = 11".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_FreeschemeCondition As String)
        MyBase.New("L_Freescheme Not Found")
        m_Condition = L_FreeschemeCondition
    End Sub
End Class

''' <summary>
''' Holds the overflow condition privately; it cannot be replaced after construction.
''' </summary>
<Serializable()> _
Public Class L_FreeschemeOverflowException
    Inherits L_FreeschemeException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_FreeschemeCondition As String)
        MyBase.New("L_Freescheme Overflow")
        m_Condition = L_FreeschemeCondition
    End Sub
End Class

''' <summary>
''' No arguments, only a fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentL_FreeschemeException
    Inherits L_FreeschemeException
    Public Sub New()
        MyBase.New("No Current L_Freescheme")
    End Sub
End Class

#End Region

#Region " L_Numberseries4Terminal "

''' <summary>
''' The name L_Numberseries4Terminal is used as written throughout this region.
''' </summary>
<Serializable()> _
Public Class L_Numberseries4TerminalException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' This type is unrelated by inheritance to NumberSeriesException and NumberSeriesMasterException;
''' each has its own Catch.
''' </summary>
<Serializable()> _
Public Class L_Numberseries4TerminalNotFoundException
    Inherits L_Numberseries4TerminalException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both map to the placeholder, because VB's string <> treats them
            ' alike.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_Numberseries4TerminalCondition As String)
        MyBase.New("L_Numberseries4Terminal Not Found")
        m_Condition = L_Numberseries4TerminalCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class L_Numberseries4TerminalOverflowException
    Inherits L_Numberseries4TerminalException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_Numberseries4TerminalCondition As String)
        MyBase.New("L_Numberseries4Terminal Overflow")
        m_Condition = L_Numberseries4TerminalCondition
    End Sub
End Class

''' <summary>
''' Message-only exception for this kind.
''' </summary>
<Serializable()> _
Public Class NoCurrentL_Numberseries4TerminalException
    Inherits L_Numberseries4TerminalException
    Public Sub New()
        MyBase.New("No Current L_Numberseries4Terminal")
    End Sub
End Class

#End Region

#Region " L_pendingsalesorderdetail "

''' <summary>
''' The type names here keep the lowercase spelling L_pendingsalesorderdetail, and so do their fixed
''' messages.
''' </summary>
<Serializable()> _
Public Class L_pendingsalesorderdetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Message is "L_pendingsalesorderdetail Not Found", lowercase as written, so code matching on that
''' text must use the same casing.
''' </summary>
<Serializable()> _
Public Class L_pendingsalesorderdetailNotFoundException
    Inherits L_pendingsalesorderdetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 6" is returned unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_pendingsalesorderdetailCondition As String)
        MyBase.New("L_pendingsalesorderdetail Not Found")
        m_Condition = L_pendingsalesorderdetailCondition
    End Sub
End Class

''' <summary>
''' A Catch for L_pendingsalesorderdetailException also takes this overflow type.
''' </summary>
<Serializable()> _
Public Class L_pendingsalesorderdetailOverflowException
    Inherits L_pendingsalesorderdetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_pendingsalesorderdetailCondition As String)
        MyBase.New("L_pendingsalesorderdetail Overflow")
        m_Condition = L_pendingsalesorderdetailCondition
    End Sub
End Class

''' <summary>
''' Parameterless; identifies only the kind, not the row.
''' </summary>
<Serializable()> _
Public Class NoCurrentL_pendingsalesorderdetailException
    Inherits L_pendingsalesorderdetailException
    Public Sub New()
        MyBase.New("No Current L_pendingsalesorderdetail")
    End Sub
End Class

#End Region

#Region " L_Product "

''' <summary>
''' Root for L_Product, with the three subclasses below.
''' </summary>
<Serializable()> _
Public Class L_ProductException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not related to ProductTransException or the other Product kinds; only DShopaidException is a
''' shared ancestor.
''' </summary>
<Serializable()> _
Public Class L_ProductNotFoundException
    Inherits L_ProductException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The value is returned exactly as stored, with no trimming or quoting.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_ProductCondition As String)
        MyBase.New("L_Product Not Found")
        m_Condition = L_ProductCondition
    End Sub
End Class

''' <summary>
''' Overflow counterpart, exposing OverflowCondition.
''' </summary>
<Serializable()> _
Public Class L_ProductOverflowException
    Inherits L_ProductException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_ProductCondition As String)
        MyBase.New("L_Product Overflow")
        m_Condition = L_ProductCondition
    End Sub
End Class

''' <summary>
''' No condition; only the fixed message travels.
''' </summary>
<Serializable()> _
Public Class NoCurrentL_ProductException
    Inherits L_ProductException
    Public Sub New()
        MyBase.New("No Current L_Product")
    End Sub
End Class

#End Region

#Region " L_salesOrderDetail "

''' <summary>
''' The lowercase "s" in L_salesOrderDetail is part of the type names and messages as written.
''' </summary>
<Serializable()> _
Public Class L_salesOrderDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Separate from L_SalesOrderHeaderNotFoundException; a Catch for one header or detail type does
''' not take the other.
''' </summary>
<Serializable()> _
Public Class L_salesOrderDetailNotFoundException
    Inherits L_salesOrderDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, New L_salesOrderDetailNotFoundException("ID = 14").FailedCondition
            ' returns "ID = 14".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_salesOrderDetailCondition As String)
        MyBase.New("L_salesOrderDetail Not Found")
        m_Condition = L_salesOrderDetailCondition
    End Sub
End Class

''' <summary>
''' Stores its condition in its own field, fixed after construction.
''' </summary>
<Serializable()> _
Public Class L_salesOrderDetailOverflowException
    Inherits L_salesOrderDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_salesOrderDetailCondition As String)
        MyBase.New("L_salesOrderDetail Overflow")
        m_Condition = L_salesOrderDetailCondition
    End Sub
End Class

''' <summary>
''' Takes no arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentL_salesOrderDetailException
    Inherits L_salesOrderDetailException
    Public Sub New()
        MyBase.New("No Current L_salesOrderDetail")
    End Sub
End Class

#End Region

#Region " L_SalesOrderHeader "

''' <summary>
''' The passed message goes to DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class L_SalesOrderHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before L_SalesOrderHeaderException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class L_SalesOrderHeaderNotFoundException
    Inherits L_SalesOrderHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Only the stored value decides the result; an unset condition yields the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_SalesOrderHeaderCondition As String)
        MyBase.New("L_SalesOrderHeader Not Found")
        m_Condition = L_SalesOrderHeaderCondition
    End Sub
End Class

''' <summary>
''' Uses OverflowCondition rather than FailedCondition.
''' </summary>
<Serializable()> _
Public Class L_SalesOrderHeaderOverflowException
    Inherits L_SalesOrderHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_SalesOrderHeaderCondition As String)
        MyBase.New("L_SalesOrderHeader Overflow")
        m_Condition = L_SalesOrderHeaderCondition
    End Sub
End Class

''' <summary>
''' Fixed message "No Current L_SalesOrderHeader".
''' </summary>
<Serializable()> _
Public Class NoCurrentL_SalesOrderHeaderException
    Inherits L_SalesOrderHeaderException
    Public Sub New()
        MyBase.New("No Current L_SalesOrderHeader")
    End Sub
End Class

#End Region

#Region " L_SchemeCategory "

''' <summary>
''' L_SchemeCategory declares a base, a NotFound and an Overflow type, but no NoCurrent type.
''' </summary>
<Serializable()> _
Public Class L_SchemeCategoryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for L_SchemeCategoryException also receives this type.
''' </summary>
<Serializable()> _
Public Class L_SchemeCategoryNotFoundException
    Inherits L_SchemeCategoryException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 2" comes back as given; Nothing becomes the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_SchemeCategoryCondition As String)
        MyBase.New("L_SchemeCategory Not Found")
        m_Condition = L_SchemeCategoryCondition
    End Sub
End Class

''' <summary>
''' Holds the overflow condition, read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class L_SchemeCategoryOverflowException
    Inherits L_SchemeCategoryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_SchemeCategoryCondition As String)
        MyBase.New("L_SchemeCategory Overflow")
        m_Condition = L_SchemeCategoryCondition
    End Sub
End Class

#End Region

#Region " L_SchemeCategoryDetail "

''' <summary>
''' L_SchemeCategoryDetailException derives from DShopaidException, not from
''' L_SchemeCategoryException, so the two kinds are caught separately.
''' </summary>
<Serializable()> _
Public Class L_SchemeCategoryDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised with the condition that matched nothing; the message stays fixed.
''' </summary>
<Serializable()> _
Public Class L_SchemeCategoryDetailNotFoundException
    Inherits L_SchemeCategoryDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace-only text such as " " is kept, not replaced by the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_SchemeCategoryDetailCondition As String)
        MyBase.New("L_SchemeCategoryDetail Not Found")
        m_Condition = L_SchemeCategoryDetailCondition
    End Sub
End Class

''' <summary>
''' Like the L_SchemeCategory types above, this kind declares no NoCurrent type.
''' </summary>
<Serializable()> _
Public Class L_SchemeCategoryDetailOverflowException
    Inherits L_SchemeCategoryDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal L_SchemeCategoryDetailCondition As String)
        MyBase.New("L_SchemeCategoryDetail Overflow")
        m_Condition = L_SchemeCategoryDetailCondition
    End Sub
End Class

#End Region

#Region " LiveToHistory "

''' <summary>
''' Root of the LiveToHistory types.
''' </summary>
<Serializable()> _
Public Class LiveToHistoryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is not appended to Message, so log FailedCondition alongside it.
''' </summary>
<Serializable()> _
Public Class LiveToHistoryNotFoundException
    Inherits LiveToHistoryException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 40" returns "ID = 40"; "" returns the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LiveToHistoryCondition As String)
        MyBase.New("LiveToHistory Not Found")
        m_Condition = LiveToHistoryCondition
    End Sub
End Class

''' <summary>
''' Separate Catch target from the NotFound type, though both derive from LiveToHistoryException.
''' </summary>
<Serializable()> _
Public Class LiveToHistoryOverflowException
    Inherits LiveToHistoryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LiveToHistoryCondition As String)
        MyBase.New("LiveToHistory Overflow")
        m_Condition = LiveToHistoryCondition
    End Sub
End Class

''' <summary>
''' Parameterless, with the fixed text "No Current LiveToHistory".
''' </summary>
<Serializable()> _
Public Class NoCurrentLiveToHistoryException
    Inherits LiveToHistoryException
    Public Sub New()
        MyBase.New("No Current LiveToHistory")
    End Sub
End Class

#End Region

#Region " Location "

''' <summary>
''' The given message reaches DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class LocationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' LocationException is not an ancestor of PickListLocationException or
''' LocationwiseStockLevelException, so each needs its own Catch.
''' </summary>
<Serializable()> _
Public Class LocationNotFoundException
    Inherits LocationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The placeholder covers both Nothing and "", since VB compares them as equal.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LocationCondition As String)
        MyBase.New("Location Not Found")
        m_Condition = LocationCondition
    End Sub
End Class

''' <summary>
''' Read the condition with OverflowCondition.
''' </summary>
<Serializable()> _
Public Class LocationOverflowException
    Inherits LocationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LocationCondition As String)
        MyBase.New("Location Overflow")
        m_Condition = LocationCondition
    End Sub
End Class

''' <summary>
''' No condition kept; the message is fixed.
''' </summary>
<Serializable()> _
Public Class NoCurrentLocationException
    Inherits LocationException
    Public Sub New()
        MyBase.New("No Current Location")
    End Sub
End Class

#End Region

#Region " LocationwiseStockLevel "

''' <summary>
''' Root of the LocationwiseStockLevel types.
''' </summary>
<Serializable()> _
Public Class LocationwiseStockLevelException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for LocationwiseStockLevelException also receives this type, so order the specific Catch
''' first.
''' </summary>
<Serializable()> _
Public Class LocationwiseStockLevelNotFoundException
    Inherits LocationwiseStockLevelException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 3" is returned unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LocationwiseStockLevelCondition As String)
        MyBase.New("LocationwiseStockLevel Not Found")
        m_Condition = LocationwiseStockLevelCondition
    End Sub
End Class

''' <summary>
''' Overflow counterpart with its own private condition field.
''' </summary>
<Serializable()> _
Public Class LocationwiseStockLevelOverflowException
    Inherits LocationwiseStockLevelException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LocationwiseStockLevelCondition As String)
        MyBase.New("LocationwiseStockLevel Overflow")
        m_Condition = LocationwiseStockLevelCondition
    End Sub
End Class

''' <summary>
''' Fixed message, no arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentLocationwiseStockLevelException
    Inherits LocationwiseStockLevelException
    Public Sub New()
        MyBase.New("No Current LocationwiseStockLevel")
    End Sub
End Class

#End Region

#Region " LockDivisions "

''' <summary>
''' LockDivisions declares a base, a NotFound and an Overflow type, but no NoCurrent type.
''' </summary>
<Serializable()> _
Public Class LockDivisionsException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Keeps the failed condition apart from the fixed message "LockDivisions Not Found".
''' </summary>
<Serializable()> _
Public Class LockDivisionsNotFoundException
    Inherits LockDivisionsException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing; an unset condition gives the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LockDivisionsCondition As String)
        MyBase.New("LockDivisions Not Found")
        m_Condition = LockDivisionsCondition
    End Sub
End Class

''' <summary>
''' The condition is read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class LockDivisionsOverflowException
    Inherits LockDivisionsException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LockDivisionsCondition As String)
        MyBase.New("LockDivisions Overflow")
        m_Condition = LockDivisionsCondition
    End Sub
End Class

#End Region

#Region " LoginProcess "

''' <summary>
''' The text given here becomes the LoginProcess exception's message.
''' </summary>
<Serializable()> _
Public Class LoginProcessException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before LoginProcessException to reach FailedCondition.
''' </summary>
<Serializable()> _
Public Class LoginProcessNotFoundException
    Inherits LoginProcessException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 1" gives "ID = 1", and Nothing gives "Condition not specified in
            ' the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LoginProcessCondition As String)
        MyBase.New("LoginProcess Not Found")
        m_Condition = LoginProcessCondition
    End Sub
End Class

''' <summary>
''' Stores its condition once, in the constructor.
''' </summary>
<Serializable()> _
Public Class LoginProcessOverflowException
    Inherits LoginProcessException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal LoginProcessCondition As String)
        MyBase.New("LoginProcess Overflow")
        m_Condition = LoginProcessCondition
    End Sub
End Class

''' <summary>
''' Parameterless; nothing identifies the process that was expected.
''' </summary>
<Serializable()> _
Public Class NoCurrentLoginProcessException
    Inherits LoginProcessException
    Public Sub New()
        MyBase.New("No Current LoginProcess")
    End Sub
End Class

#End Region

#Region " MailDetail "

''' <summary>
''' Root of the MailDetail types.
''' </summary>
<Serializable()> _
Public Class MailDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The message stays "MailDetail Not Found" whatever condition is passed.
''' </summary>
<Serializable()> _
Public Class MailDetailNotFoundException
    Inherits MailDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The value is returned exactly as stored.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MailDetailCondition As String)
        MyBase.New("MailDetail Not Found")
        m_Condition = MailDetailCondition
    End Sub
End Class

''' <summary>
''' Exposes OverflowCondition; handlers shared with the NotFound type must branch on type.
''' </summary>
<Serializable()> _
Public Class MailDetailOverflowException
    Inherits MailDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MailDetailCondition As String)
        MyBase.New("MailDetail Overflow")
        m_Condition = MailDetailCondition
    End Sub
End Class

''' <summary>
''' Fixed text only.
''' </summary>
<Serializable()> _
Public Class NoCurrentMailDetailException
    Inherits MailDetailException
    Public Sub New()
        MyBase.New("No Current MailDetail")
    End Sub
End Class

#End Region

#Region " MailScheduledInformation "

''' <summary>
''' Passes the message through to DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class MailScheduledInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not derived from MailDetailException; a Catch for MailDetail types does not receive it.
''' </summary>
<Serializable()> _
Public Class MailScheduledInformationNotFoundException
    Inherits MailScheduledInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" gives the placeholder, while "ID = 9" is returned as given.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MailScheduledInformationCondition As String)
        MyBase.New("MailScheduledInformation Not Found")
        m_Condition = MailScheduledInformationCondition
    End Sub
End Class

''' <summary>
''' Holds the overflow condition privately.
''' </summary>
<Serializable()> _
Public Class MailScheduledInformationOverflowException
    Inherits MailScheduledInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MailScheduledInformationCondition As String)
        MyBase.New("MailScheduledInformation Overflow")
        m_Condition = MailScheduledInformationCondition
    End Sub
End Class

''' <summary>
''' No arguments and no condition.
''' </summary>
<Serializable()> _
Public Class NoCurrentMailScheduledInformationException
    Inherits MailScheduledInformationException
    Public Sub New()
        MyBase.New("No Current MailScheduledInformation")
    End Sub
End Class

#End Region

#Region " ManualReceiptBookDetail "

''' <summary>
''' Root of the ManualReceiptBookDetail types.
''' </summary>
<Serializable()> _
Public Class ManualReceiptBookDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' ManualReceiptBookDetail and ManualReceiptBookHeader have separate roots, so catching one kind
''' does not catch the other.
''' </summary>
<Serializable()> _
Public Class ManualReceiptBookDetailNotFoundException
    Inherits ManualReceiptBookDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both give the placeholder, under VB's string comparison rules.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ManualReceiptBookDetailCondition As String)
        MyBase.New("ManualReceiptBookDetail Not Found")
        m_Condition = ManualReceiptBookDetailCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ManualReceiptBookDetailOverflowException
    Inherits ManualReceiptBookDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ManualReceiptBookDetailCondition As String)
        MyBase.New("ManualReceiptBookDetail Overflow")
        m_Condition = ManualReceiptBookDetailCondition
    End Sub
End Class

''' <summary>
''' Parameterless; the fixed message is all it carries.
''' </summary>
<Serializable()> _
Public Class NoCurrentManualReceiptBookDetailException
    Inherits ManualReceiptBookDetailException
    Public Sub New()
        MyBase.New("No Current ManualReceiptBookDetail")
    End Sub
End Class

#End Region

#Region " ManualReceiptBookHeader "

''' <summary>
''' The caller's message is forwarded unchanged.
''' </summary>
<Serializable()> _
Public Class ManualReceiptBookHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised with the condition that found no header; Message is fixed.
''' </summary>
<Serializable()> _
Public Class ManualReceiptBookHeaderNotFoundException
    Inherits ManualReceiptBookHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 15" comes back as written.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ManualReceiptBookHeaderCondition As String)
        MyBase.New("ManualReceiptBookHeader Not Found")
        m_Condition = ManualReceiptBookHeaderCondition
    End Sub
End Class

''' <summary>
''' A Catch for ManualReceiptBookHeaderException also receives this.
''' </summary>
<Serializable()> _
Public Class ManualReceiptBookHeaderOverflowException
    Inherits ManualReceiptBookHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ManualReceiptBookHeaderCondition As String)
        MyBase.New("ManualReceiptBookHeader Overflow")
        m_Condition = ManualReceiptBookHeaderCondition
    End Sub
End Class

''' <summary>
''' No condition stored.
''' </summary>
<Serializable()> _
Public Class NoCurrentManualReceiptBookHeaderException
    Inherits ManualReceiptBookHeaderException
    Public Sub New()
        MyBase.New("No Current ManualReceiptBookHeader")
    End Sub
End Class

#End Region

#Region " Manufacturer "

''' <summary>
''' Root of the Manufacturer types.
''' </summary>
<Serializable()> _
Public Class ManufacturerException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catching ManufacturerException also handles this; catch it by its own type to read
''' FailedCondition.
''' </summary>
<Serializable()> _
Public Class ManufacturerNotFoundException
    Inherits ManufacturerException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace is not trimmed, so " " is returned instead of the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ManufacturerCondition As String)
        MyBase.New("Manufacturer Not Found")
        m_Condition = ManufacturerCondition
    End Sub
End Class

''' <summary>
''' Stores and returns its condition through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ManufacturerOverflowException
    Inherits ManufacturerException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ManufacturerCondition As String)
        MyBase.New("Manufacturer Overflow")
        m_Condition = ManufacturerCondition
    End Sub
End Class

''' <summary>
''' Fixed message "No Current Manufacturer", no arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentManufacturerException
    Inherits ManufacturerException
    Public Sub New()
        MyBase.New("No Current Manufacturer")
    End Sub
End Class

#End Region

#Region " ManufacturerSupplierLink "

''' <summary>
''' Only the base type is declared for ManufacturerSupplierLink, and it derives from
''' DShopaidException, not ManufacturerException. The message is the only detail it carries.
''' </summary>
<Serializable()> _
Public Class ManufacturerSupplierLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

#End Region

#Region " MarginMatrix "

''' <summary>
''' MarginMatrix declares a base, a NotFound and an Overflow type, but no NoCurrent type.
''' </summary>
<Serializable()> _
Public Class MarginMatrixException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is kept apart from the fixed message.
''' </summary>
<Serializable()> _
Public Class MarginMatrixNotFoundException
    Inherits MarginMatrixException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 2" is returned unchanged; Nothing gives the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MarginMatrixCondition As String)
        MyBase.New("MarginMatrix Not Found")
        m_Condition = MarginMatrixCondition
    End Sub
End Class

''' <summary>
''' Read the condition with OverflowCondition.
''' </summary>
<Serializable()> _
Public Class MarginMatrixOverflowException
    Inherits MarginMatrixException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MarginMatrixCondition As String)
        MyBase.New("MarginMatrix Overflow")
        m_Condition = MarginMatrixCondition
    End Sub
End Class

#End Region

#Region " MonthEndBGBatch "

''' <summary>
''' MonthEndBGBatch declares a base, a NotFound and an Overflow type, but no NoCurrent type. Its
''' root derives directly from DShopaidException.
''' </summary>
<Serializable()> _
Public Class MonthEndBGBatchException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Place its Catch before MonthEndBGBatchException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class MonthEndBGBatchNotFoundException
    Inherits MonthEndBGBatchException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The result never depends on Message, only on the stored condition.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MonthEndBGBatchCondition As String)
        MyBase.New("MonthEndBGBatch Not Found")
        m_Condition = MonthEndBGBatchCondition
    End Sub
End Class

''' <summary>
''' Holds its condition privately, fixed after construction.
''' </summary>
<Serializable()> _
Public Class MonthEndBGBatchOverflowException
    Inherits MonthEndBGBatchException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal MonthEndBGBatchCondition As String)
        MyBase.New("MonthEndBGBatch Overflow")
        m_Condition = MonthEndBGBatchCondition
    End Sub
End Class

#End Region

#Region " NumberSeries "

''' <summary>
''' The only NumberSeries type declared here. It inherits NumberSeriesException, so a Catch for that
''' type also catches it.
''' </summary>
<Serializable()> _
Public Class NumberSeriesOverflowException
    Inherits NumberSeriesException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' For example, "ID = 1" returns "ID = 1"; "" returns the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal NumberSeriesCondition As String)
        ' Message is fixed to "NumberSeries Overflow".
        MyBase.New("NumberSeries Overflow")
        m_Condition = NumberSeriesCondition
    End Sub
End Class

#End Region

#Region " NumberSeriesMaster "

''' <summary>
''' NumberSeriesMasterException derives from DShopaidException, not from NumberSeriesException, so
''' catching one does not catch the other.
''' </summary>
<Serializable()> _
Public Class NumberSeriesMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is not merged into Message.
''' </summary>
<Serializable()> _
Public Class NumberSeriesMasterNotFoundException
    Inherits NumberSeriesMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal NumberSeriesMasterCondition As String)
        MyBase.New("NumberSeriesMaster Not Found")
        m_Condition = NumberSeriesMasterCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class NumberSeriesMasterOverflowException
    Inherits NumberSeriesMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal NumberSeriesMasterCondition As String)
        MyBase.New("NumberSeriesMaster Overflow")
        m_Condition = NumberSeriesMasterCondition
    End Sub
End Class

''' <summary>
''' Parameterless, fixed text.
''' </summary>
<Serializable()> _
Public Class NoCurrentNumberSeriesMasterException
    Inherits NumberSeriesMasterException
    Public Sub New()
        MyBase.New("No Current NumberSeriesMaster")
    End Sub
End Class

#End Region

#Region " Option4Role "

''' <summary>
''' Root of the Option4Role types.
''' </summary>
<Serializable()> _
Public Class Option4RoleException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for Option4RoleException also receives this type.
''' </summary>
<Serializable()> _
Public Class Option4RoleNotFoundException
    Inherits Option4RoleException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, New Option4RoleNotFoundException("ID = 4").FailedCondition returns "ID
            ' = 4".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Option4RoleCondition As String)
        MyBase.New("Option4Role Not Found")
        m_Condition = Option4RoleCondition
    End Sub
End Class

''' <summary>
''' Stores the overflow condition in its own private field.
''' </summary>
<Serializable()> _
Public Class Option4RoleOverflowException
    Inherits Option4RoleException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Option4RoleCondition As String)
        MyBase.New("Option4Role Overflow")
        m_Condition = Option4RoleCondition
    End Sub
End Class

''' <summary>
''' No condition kept.
''' </summary>
<Serializable()> _
Public Class NoCurrentOption4RoleException
    Inherits Option4RoleException
    Public Sub New()
        MyBase.New("No Current Option4Role")
    End Sub
End Class

#End Region

#Region " Option4System "

''' <summary>
''' The message is forwarded unchanged.
''' </summary>
<Serializable()> _
Public Class Option4SystemException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Separate from the Option4Role types; each has its own base under DShopaidException.
''' </summary>
<Serializable()> _
Public Class Option4SystemNotFoundException
    Inherits Option4SystemException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both give the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Option4SystemCondition As String)
        MyBase.New("Option4System Not Found")
        m_Condition = Option4SystemCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class Option4SystemOverflowException
    Inherits Option4SystemException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Option4SystemCondition As String)
        MyBase.New("Option4System Overflow")
        m_Condition = Option4SystemCondition
    End Sub
End Class

''' <summary>
''' Fixed message, no arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentOption4SystemException
    Inherits Option4SystemException
    Public Sub New()
        MyBase.New("No Current Option4System")
    End Sub
End Class

#End Region

#Region " OptionGroup "

''' <summary>
''' OptionGroup declares a base, a NotFound and a NoCurrent type, but no Overflow type.
''' </summary>
<Serializable()> _
Public Class OptionGroupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before OptionGroupException to reach FailedCondition.
''' </summary>
<Serializable()> _
Public Class OptionGroupNotFoundException
    Inherits OptionGroupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 7" is returned unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal OptionGroupCondition As String)
        MyBase.New("OptionGroup Not Found")
        m_Condition = OptionGroupCondition
    End Sub
End Class

''' <summary>
''' Takes no arguments, so it carries only the fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentOptionGroupException
    Inherits OptionGroupException
    Public Sub New()
        MyBase.New("No Current OptionGroup")
    End Sub
End Class

#End Region

#Region " PaymentSlipInfo "

''' <summary>
''' PaymentSlipInfo declares a base, a NotFound and an Overflow type, but no NoCurrent type.
''' </summary>
<Serializable()> _
Public Class PaymentSlipInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition stays apart from the fixed message "PaymentSlipInfo Not Found".
''' </summary>
<Serializable()> _
Public Class PaymentSlipInfoNotFoundException
    Inherits PaymentSlipInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace is kept as content, not treated as empty.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PaymentSlipInfoCondition As String)
        MyBase.New("PaymentSlipInfo Not Found")
        m_Condition = PaymentSlipInfoCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PaymentSlipInfoOverflowException
    Inherits PaymentSlipInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PaymentSlipInfoCondition As String)
        MyBase.New("PaymentSlipInfo Overflow")
        m_Condition = PaymentSlipInfoCondition
    End Sub
End Class

#End Region

#Region " PhysicalInventory "

''' <summary>
''' Root of the PhysicalInventory types. The Detail, Entry, Header and Rack kinds have separate
''' roots and are not derived from it.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for PhysicalInventoryException receives this type but none of the other
''' PhysicalInventory kinds.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryNotFoundException
    Inherits PhysicalInventoryException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" gives the placeholder and "ID = 5" gives "ID = 5".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PhysicalInventoryCondition As String)
        MyBase.New("PhysicalInventory Not Found")
        m_Condition = PhysicalInventoryCondition
    End Sub
End Class

''' <summary>
''' Stores its own condition privately.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryOverflowException
    Inherits PhysicalInventoryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PhysicalInventoryCondition As String)
        MyBase.New("PhysicalInventory Overflow")
        m_Condition = PhysicalInventoryCondition
    End Sub
End Class

''' <summary>
''' Fixed text only.
''' </summary>
<Serializable()> _
Public Class NoCurrentPhysicalInventoryException
    Inherits PhysicalInventoryException
    Public Sub New()
        MyBase.New("No Current PhysicalInventory")
    End Sub
End Class

#End Region

#Region " PhysicalInventoryDetail "

''' <summary>
''' The only PhysicalInventoryDetail type declared here. It inherits
''' PhysicalInventoryDetailException, so a Catch for that type also takes it.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryDetailOverflowException
    Inherits PhysicalInventoryDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Returns the condition, or the placeholder when it is Nothing or "".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PhysicalInventoryDetailCondition As String)
        ' Message is fixed to "PhysicalInventoryDetail Overflow".
        MyBase.New("PhysicalInventoryDetail Overflow")
        m_Condition = PhysicalInventoryDetailCondition
    End Sub
End Class

#End Region

#Region " PhysicalInventoryEntry "

''' <summary>
''' Root of the PhysicalInventoryEntry types.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryEntryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised with the condition that matched nothing; Message stays fixed.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryEntryNotFoundException
    Inherits PhysicalInventoryEntryException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 21" comes back as written.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PhysicalInventoryEntryCondition As String)
        MyBase.New("PhysicalInventoryEntry Not Found")
        m_Condition = PhysicalInventoryEntryCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryEntryOverflowException
    Inherits PhysicalInventoryEntryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PhysicalInventoryEntryCondition As String)
        MyBase.New("PhysicalInventoryEntry Overflow")
        m_Condition = PhysicalInventoryEntryCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentPhysicalInventoryEntryException
    Inherits PhysicalInventoryEntryException
    Public Sub New()
        MyBase.New("No Current PhysicalInventoryEntry")
    End Sub
End Class

#End Region

#Region " PhysicalInventoryHeader "

''' <summary>
''' PhysicalInventoryHeader declares only this base and a NoCurrent type, so neither carries a
''' condition.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Fixed message, no arguments; a Catch for PhysicalInventoryHeaderException also takes it.
''' </summary>
<Serializable()> _
Public Class NoCurrentPhysicalInventoryHeaderException
    Inherits PhysicalInventoryHeaderException
    Public Sub New()
        MyBase.New("No Current PhysicalInventoryHeader")
    End Sub
End Class

#End Region

#Region " PhysicalInventoryRack "

''' <summary>
''' Root of the PhysicalInventoryRack types.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryRackException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before PhysicalInventoryRackException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryRackNotFoundException
    Inherits PhysicalInventoryRackException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PhysicalInventoryRackCondition As String)
        MyBase.New("PhysicalInventoryRack Not Found")
        m_Condition = PhysicalInventoryRackCondition
    End Sub
End Class

''' <summary>
''' Stores its condition privately, fixed after construction.
''' </summary>
<Serializable()> _
Public Class PhysicalInventoryRackOverflowException
    Inherits PhysicalInventoryRackException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PhysicalInventoryRackCondition As String)
        MyBase.New("PhysicalInventoryRack Overflow")
        m_Condition = PhysicalInventoryRackCondition
    End Sub
End Class

''' <summary>
''' No condition; only the fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentPhysicalInventoryRackException
    Inherits PhysicalInventoryRackException
    Public Sub New()
        MyBase.New("No Current PhysicalInventoryRack")
    End Sub
End Class

#End Region

#Region " PickListLocation "

''' <summary>
''' PickListLocationException is not derived from LocationException.
''' </summary>
<Serializable()> _
Public Class PickListLocationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is kept separately from Message.
''' </summary>
<Serializable()> _
Public Class PickListLocationNotFoundException
    Inherits PickListLocationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 3" returns "ID = 3".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PickListLocationCondition As String)
        MyBase.New("PickListLocation Not Found")
        m_Condition = PickListLocationCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PickListLocationOverflowException
    Inherits PickListLocationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PickListLocationCondition As String)
        MyBase.New("PickListLocation Overflow")
        m_Condition = PickListLocationCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentPickListLocationException
    Inherits PickListLocationException
    Public Sub New()
        MyBase.New("No Current PickListLocation")
    End Sub
End Class

#End Region

#Region " PickListMaster "

''' <summary>
''' Root of the PickListMaster types.
''' </summary>
<Serializable()> _
Public Class PickListMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for PickListMasterException also receives this.
''' </summary>
<Serializable()> _
Public Class PickListMasterNotFoundException
    Inherits PickListMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both yield the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PickListMasterCondition As String)
        MyBase.New("PickListMaster Not Found")
        m_Condition = PickListMasterCondition
    End Sub
End Class

''' <summary>
''' Stores its own condition, separate from the NotFound type's.
''' </summary>
<Serializable()> _
Public Class PickListMasterOverflowException
    Inherits PickListMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PickListMasterCondition As String)
        MyBase.New("PickListMaster Overflow")
        m_Condition = PickListMasterCondition
    End Sub
End Class

''' <summary>
''' Fixed text only.
''' </summary>
<Serializable()> _
Public Class NoCurrentPickListMasterException
    Inherits PickListMasterException
    Public Sub New()
        MyBase.New("No Current PickListMaster")
    End Sub
End Class

#End Region

#Region " PickListProductLocation "

''' <summary>
''' PickListProductLocationException is not derived from PickListLocationException or
''' PickListMasterException.
''' </summary>
<Serializable()> _
Public Class PickListProductLocationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised with the failing condition; Message stays "PickListProductLocation Not Found".
''' </summary>
<Serializable()> _
Public Class PickListProductLocationNotFoundException
    Inherits PickListProductLocationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The value is returned exactly as stored.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PickListProductLocationCondition As String)
        MyBase.New("PickListProductLocation Not Found")
        m_Condition = PickListProductLocationCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PickListProductLocationOverflowException
    Inherits PickListProductLocationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PickListProductLocationCondition As String)
        MyBase.New("PickListProductLocation Overflow")
        m_Condition = PickListProductLocationCondition
    End Sub
End Class

''' <summary>
''' No arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentPickListProductLocationException
    Inherits PickListProductLocationException
    Public Sub New()
        MyBase.New("No Current PickListProductLocation")
    End Sub
End Class

#End Region

#Region " pivotreportsetting "

''' <summary>
''' The names here keep the lowercase pivotreportsetting spelling, and so do the fixed messages.
''' </summary>
<Serializable()> _
Public Class pivotreportsettingException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Message is "pivotreportsetting Not Found", in lowercase as written.
''' </summary>
<Serializable()> _
Public Class pivotreportsettingNotFoundException
    Inherits pivotreportsettingException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 2" is returned unchanged; Nothing gives the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal pivotreportsettingCondition As String)
        MyBase.New("pivotreportsetting Not Found")
        m_Condition = pivotreportsettingCondition
    End Sub
End Class

''' <summary>
''' A Catch for pivotreportsettingException also takes this type.
''' </summary>
<Serializable()> _
Public Class pivotreportsettingOverflowException
    Inherits pivotreportsettingException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal pivotreportsettingCondition As String)
        MyBase.New("pivotreportsetting Overflow")
        m_Condition = pivotreportsettingCondition
    End Sub
End Class

''' <summary>
''' The class name starts NoCurrentpivot, with a lowercase p, as written.
''' </summary>
<Serializable()> _
Public Class NoCurrentpivotreportsettingException
    Inherits pivotreportsettingException
    Public Sub New()
        MyBase.New("No Current pivotreportsetting")
    End Sub
End Class

#End Region

#Region " PivotReportsettingCustomized "

''' <summary>
''' Separate root from pivotreportsettingException; the two kinds are caught independently.
''' </summary>
<Serializable()> _
Public Class PivotReportsettingCustomizedException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Keeps the failed condition out of Message.
''' </summary>
<Serializable()> _
Public Class PivotReportsettingCustomizedNotFoundException
    Inherits PivotReportsettingCustomizedException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace is returned, not replaced.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PivotReportsettingCustomizedCondition As String)
        MyBase.New("PivotReportsettingCustomized Not Found")
        m_Condition = PivotReportsettingCustomizedCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PivotReportsettingCustomizedOverflowException
    Inherits PivotReportsettingCustomizedException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PivotReportsettingCustomizedCondition As String)
        MyBase.New("PivotReportsettingCustomized Overflow")
        m_Condition = PivotReportsettingCustomizedCondition
    End Sub
End Class

''' <summary>
''' Parameterless, fixed text.
''' </summary>
<Serializable()> _
Public Class NoCurrentPivotReportsettingCustomizedException
    Inherits PivotReportsettingCustomizedException
    Public Sub New()
        MyBase.New("No Current PivotReportsettingCustomized")
    End Sub
End Class

#End Region

#Region " PlanDetails "

''' <summary>
''' Root of the PlanDetails types.
''' </summary>
<Serializable()> _
Public Class PlanDetailsException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' PlanDetails and PlanHeader have separate roots, so a Catch for one does not take the other.
''' </summary>
<Serializable()> _
Public Class PlanDetailsNotFoundException
    Inherits PlanDetailsException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" gives the placeholder and "ID = 8" gives "ID = 8".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PlanDetailsCondition As String)
        MyBase.New("PlanDetails Not Found")
        m_Condition = PlanDetailsCondition
    End Sub
End Class

''' <summary>
''' Stores its condition privately.
''' </summary>
<Serializable()> _
Public Class PlanDetailsOverflowException
    Inherits PlanDetailsException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PlanDetailsCondition As String)
        MyBase.New("PlanDetails Overflow")
        m_Condition = PlanDetailsCondition
    End Sub
End Class

''' <summary>
''' No condition carried.
''' </summary>
<Serializable()> _
Public Class NoCurrentPlanDetailsException
    Inherits PlanDetailsException
    Public Sub New()
        MyBase.New("No Current PlanDetails")
    End Sub
End Class

#End Region

#Region " PlanHeader "

''' <summary>
''' Forwards its message to DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class PlanHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before PlanHeaderException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class PlanHeaderNotFoundException
    Inherits PlanHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PlanHeaderCondition As String)
        MyBase.New("PlanHeader Not Found")
        m_Condition = PlanHeaderCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PlanHeaderOverflowException
    Inherits PlanHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PlanHeaderCondition As String)
        MyBase.New("PlanHeader Overflow")
        m_Condition = PlanHeaderCondition
    End Sub
End Class

''' <summary>
''' Fixed message only.
''' </summary>
<Serializable()> _
Public Class NoCurrentPlanHeaderException
    Inherits PlanHeaderException
    Public Sub New()
        MyBase.New("No Current PlanHeader")
    End Sub
End Class

#End Region

#Region " POModifiedInformation "

''' <summary>
''' Root of the POModifiedInformation types, separate from PurchaseModifiedInformationException.
''' </summary>
<Serializable()> _
Public Class POModifiedInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition stays apart from the fixed message.
''' </summary>
<Serializable()> _
Public Class POModifiedInformationNotFoundException
    Inherits POModifiedInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 10" is returned as written.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal POModifiedInformationCondition As String)
        MyBase.New("POModifiedInformation Not Found")
        m_Condition = POModifiedInformationCondition
    End Sub
End Class

''' <summary>
''' A Catch for POModifiedInformationException also receives this.
''' </summary>
<Serializable()> _
Public Class POModifiedInformationOverflowException
    Inherits POModifiedInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal POModifiedInformationCondition As String)
        MyBase.New("POModifiedInformation Overflow")
        m_Condition = POModifiedInformationCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentPOModifiedInformationException
    Inherits POModifiedInformationException
    Public Sub New()
        MyBase.New("No Current POModifiedInformation")
    End Sub
End Class

#End Region

#Region " PriceLevelDetail "

''' <summary>
''' Root of the PriceLevelDetail types.
''' </summary>
<Serializable()> _
Public Class PriceLevelDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Not derived from PriceLevelHeaderException; the detail and header kinds are caught separately.
''' </summary>
<Serializable()> _
Public Class PriceLevelDetailNotFoundException
    Inherits PriceLevelDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both give the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PriceLevelDetailCondition As String)
        MyBase.New("PriceLevelDetail Not Found")
        m_Condition = PriceLevelDetailCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PriceLevelDetailOverflowException
    Inherits PriceLevelDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PriceLevelDetailCondition As String)
        MyBase.New("PriceLevelDetail Overflow")
        m_Condition = PriceLevelDetailCondition
    End Sub
End Class

''' <summary>
''' Fixed text, no arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentPriceLevelDetailException
    Inherits PriceLevelDetailException
    Public Sub New()
        MyBase.New("No Current PriceLevelDetail")
    End Sub
End Class

#End Region

#Region " PriceLevelHeader "

''' <summary>
''' The message is forwarded unchanged.
''' </summary>
<Serializable()> _
Public Class PriceLevelHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it ahead of PriceLevelHeaderException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class PriceLevelHeaderNotFoundException
    Inherits PriceLevelHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 1" gives "ID = 1".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PriceLevelHeaderCondition As String)
        MyBase.New("PriceLevelHeader Not Found")
        m_Condition = PriceLevelHeaderCondition
    End Sub
End Class

''' <summary>
''' Stores its overflow condition privately.
''' </summary>
<Serializable()> _
Public Class PriceLevelHeaderOverflowException
    Inherits PriceLevelHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PriceLevelHeaderCondition As String)
        MyBase.New("PriceLevelHeader Overflow")
        m_Condition = PriceLevelHeaderCondition
    End Sub
End Class

''' <summary>
''' No condition.
''' </summary>
<Serializable()> _
Public Class NoCurrentPriceLevelHeaderException
    Inherits PriceLevelHeaderException
    Public Sub New()
        MyBase.New("No Current PriceLevelHeader")
    End Sub
End Class

#End Region

#Region " PriceRevisionDetail "

''' <summary>
''' Root of the PriceRevisionDetail types.
''' </summary>
<Serializable()> _
Public Class PriceRevisionDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The failed condition is kept out of Message.
''' </summary>
<Serializable()> _
Public Class PriceRevisionDetailNotFoundException
    Inherits PriceRevisionDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace-only text is returned unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PriceRevisionDetailCondition As String)
        MyBase.New("PriceRevisionDetail Not Found")
        m_Condition = PriceRevisionDetailCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PriceRevisionDetailOverflowException
    Inherits PriceRevisionDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PriceRevisionDetailCondition As String)
        MyBase.New("PriceRevisionDetail Overflow")
        m_Condition = PriceRevisionDetailCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentPriceRevisionDetailException
    Inherits PriceRevisionDetailException
    Public Sub New()
        MyBase.New("No Current PriceRevisionDetail")
    End Sub
End Class

#End Region

#Region " PriceRevisionHeader "

''' <summary>
''' PriceRevisionHeaderException derives from DShopaidException, not from
''' PriceRevisionDetailException.
''' </summary>
<Serializable()> _
Public Class PriceRevisionHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for PriceRevisionHeaderException also takes this type.
''' </summary>
<Serializable()> _
Public Class PriceRevisionHeaderNotFoundException
    Inherits PriceRevisionHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" returns the placeholder and "ID = 6" returns "ID = 6".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PriceRevisionHeaderCondition As String)
        MyBase.New("PriceRevisionHeader Not Found")
        m_Condition = PriceRevisionHeaderCondition
    End Sub
End Class

''' <summary>
''' Holds its own condition, fixed after construction.
''' </summary>
<Serializable()> _
Public Class PriceRevisionHeaderOverflowException
    Inherits PriceRevisionHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PriceRevisionHeaderCondition As String)
        MyBase.New("PriceRevisionHeader Overflow")
        m_Condition = PriceRevisionHeaderCondition
    End Sub
End Class

''' <summary>
''' Fixed message only.
''' </summary>
<Serializable()> _
Public Class NoCurrentPriceRevisionHeaderException
    Inherits PriceRevisionHeaderException
    Public Sub New()
        MyBase.New("No Current PriceRevisionHeader")
    End Sub
End Class

#End Region

#Region " PrinterMaster "

''' <summary>
''' Root of the PrinterMaster types, separate from PrinterMaster4userException.
''' </summary>
<Serializable()> _
Public Class PrinterMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before PrinterMasterException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class PrinterMasterNotFoundException
    Inherits PrinterMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PrinterMasterCondition As String)
        MyBase.New("PrinterMaster Not Found")
        m_Condition = PrinterMasterCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PrinterMasterOverflowException
    Inherits PrinterMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PrinterMasterCondition As String)
        MyBase.New("PrinterMaster Overflow")
        m_Condition = PrinterMasterCondition
    End Sub
End Class

''' <summary>
''' No arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentPrinterMasterException
    Inherits PrinterMasterException
    Public Sub New()
        MyBase.New("No Current PrinterMaster")
    End Sub
End Class

#End Region

#Region " PrinterMaster4user "

''' <summary>
''' The lowercase "user" in PrinterMaster4user is part of the names and messages as written.
''' </summary>
<Serializable()> _
Public Class PrinterMaster4userException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is kept apart from Message.
''' </summary>
<Serializable()> _
Public Class PrinterMaster4userNotFoundException
    Inherits PrinterMaster4userException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 2" is returned unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PrinterMaster4userCondition As String)
        MyBase.New("PrinterMaster4user Not Found")
        m_Condition = PrinterMaster4userCondition
    End Sub
End Class

''' <summary>
''' A Catch for PrinterMaster4userException also receives this.
''' </summary>
<Serializable()> _
Public Class PrinterMaster4userOverflowException
    Inherits PrinterMaster4userException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PrinterMaster4userCondition As String)
        MyBase.New("PrinterMaster4user Overflow")
        m_Condition = PrinterMaster4userCondition
    End Sub
End Class

''' <summary>
''' Fixed text only.
''' </summary>
<Serializable()> _
Public Class NoCurrentPrinterMaster4userException
    Inherits PrinterMaster4userException
    Public Sub New()
        MyBase.New("No Current PrinterMaster4user")
    End Sub
End Class

#End Region

#Region " PrintGroupSetting "

''' <summary>
''' Root of the PrintGroupSetting types, separate from PrintSettingException.
''' </summary>
<Serializable()> _
Public Class PrintGroupSettingException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised with the condition that matched nothing.
''' </summary>
<Serializable()> _
Public Class PrintGroupSettingNotFoundException
    Inherits PrintGroupSettingException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both yield the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PrintGroupSettingCondition As String)
        MyBase.New("PrintGroupSetting Not Found")
        m_Condition = PrintGroupSettingCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PrintGroupSettingOverflowException
    Inherits PrintGroupSettingException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PrintGroupSettingCondition As String)
        MyBase.New("PrintGroupSetting Overflow")
        m_Condition = PrintGroupSettingCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentPrintGroupSettingException
    Inherits PrintGroupSettingException
    Public Sub New()
        MyBase.New("No Current PrintGroupSetting")
    End Sub
End Class

#End Region

#Region " PrintSetting "

''' <summary>
''' Forwards its message unchanged.
''' </summary>
<Serializable()> _
Public Class PrintSettingException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before PrintSettingException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class PrintSettingNotFoundException
    Inherits PrintSettingException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 3" gives "ID = 3".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PrintSettingCondition As String)
        MyBase.New("PrintSetting Not Found")
        m_Condition = PrintSettingCondition
    End Sub
End Class

''' <summary>
''' Stores its condition privately.
''' </summary>
<Serializable()> _
Public Class PrintSettingOverflowException
    Inherits PrintSettingException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PrintSettingCondition As String)
        MyBase.New("PrintSetting Overflow")
        m_Condition = PrintSettingCondition
    End Sub
End Class

''' <summary>
''' No condition carried.
''' </summary>
<Serializable()> _
Public Class NoCurrentPrintSettingException
    Inherits PrintSettingException
    Public Sub New()
        MyBase.New("No Current PrintSetting")
    End Sub
End Class

#End Region

#Region " Processed_CCLimit "

''' <summary>
''' The underscore in Processed_CCLimit is part of the names and messages as written.
''' </summary>
<Serializable()> _
Public Class Processed_CCLimitException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Keeps the failed condition out of Message.
''' </summary>
<Serializable()> _
Public Class Processed_CCLimitNotFoundException
    Inherits Processed_CCLimitException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace is returned as is.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Processed_CCLimitCondition As String)
        MyBase.New("Processed_CCLimit Not Found")
        m_Condition = Processed_CCLimitCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class Processed_CCLimitOverflowException
    Inherits Processed_CCLimitException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal Processed_CCLimitCondition As String)
        MyBase.New("Processed_CCLimit Overflow")
        m_Condition = Processed_CCLimitCondition
    End Sub
End Class

''' <summary>
''' Fixed text, no arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentProcessed_CCLimitException
    Inherits Processed_CCLimitException
    Public Sub New()
        MyBase.New("No Current Processed_CCLimit")
    End Sub
End Class

#End Region

#Region " ProcessedCCN "

''' <summary>
''' ProcessedCCN declares a base, a NotFound and a NoCurrent type, but no Overflow type. Its root is
''' separate from Processed_CCLimitException.
''' </summary>
<Serializable()> _
Public Class ProcessedCCNException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for ProcessedCCNException also receives this type.
''' </summary>
<Serializable()> _
Public Class ProcessedCCNNotFoundException
    Inherits ProcessedCCNException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 4" is returned unchanged; Nothing gives the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProcessedCCNCondition As String)
        MyBase.New("ProcessedCCN Not Found")
        m_Condition = ProcessedCCNCondition
    End Sub
End Class

''' <summary>
''' Parameterless; only the fixed message travels.
''' </summary>
<Serializable()> _
Public Class NoCurrentProcessedCCNException
    Inherits ProcessedCCNException
    Public Sub New()
        MyBase.New("No Current ProcessedCCN")
    End Sub
End Class

#End Region

#Region " Productdeletionlog "

''' <summary>
''' Root of the Productdeletionlog types.
''' </summary>
<Serializable()> _
Public Class ProductdeletionlogException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition stays apart from Message.
''' </summary>
<Serializable()> _
Public Class ProductdeletionlogNotFoundException
    Inherits ProductdeletionlogException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductdeletionlogCondition As String)
        MyBase.New("Productdeletionlog Not Found")
        m_Condition = ProductdeletionlogCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ProductdeletionlogOverflowException
    Inherits ProductdeletionlogException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductdeletionlogCondition As String)
        MyBase.New("Productdeletionlog Overflow")
        m_Condition = ProductdeletionlogCondition
    End Sub
End Class

''' <summary>
''' Fixed message only.
''' </summary>
<Serializable()> _
Public Class NoCurrentProductdeletionlogException
    Inherits ProductdeletionlogException
    Public Sub New()
        MyBase.New("No Current Productdeletionlog")
    End Sub
End Class

#End Region

#Region " ProductRateGroup "

''' <summary>
''' Forwards its message unchanged.
''' </summary>
<Serializable()> _
Public Class ProductRateGroupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before ProductRateGroupException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class ProductRateGroupNotFoundException
    Inherits ProductRateGroupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" gives the placeholder and "ID = 9" gives "ID = 9".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductRateGroupCondition As String)
        MyBase.New("ProductRateGroup Not Found")
        m_Condition = ProductRateGroupCondition
    End Sub
End Class

''' <summary>
''' Holds its own condition privately.
''' </summary>
<Serializable()> _
Public Class ProductRateGroupOverflowException
    Inherits ProductRateGroupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductRateGroupCondition As String)
        MyBase.New("ProductRateGroup Overflow")
        m_Condition = ProductRateGroupCondition
    End Sub
End Class

''' <summary>
''' No arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentProductRateGroupException
    Inherits ProductRateGroupException
    Public Sub New()
        MyBase.New("No Current ProductRateGroup")
    End Sub
End Class

#End Region

#Region " ProductSaleInformation "

''' <summary>
''' Root of the ProductSaleInformation types, separate from ProformaProductSaleInformationException.
''' </summary>
<Serializable()> _
Public Class ProductSaleInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised with the failing condition; Message stays fixed.
''' </summary>
<Serializable()> _
Public Class ProductSaleInformationNotFoundException
    Inherits ProductSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace-only text is kept, not replaced.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductSaleInformationCondition As String)
        MyBase.New("ProductSaleInformation Not Found")
        m_Condition = ProductSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ProductSaleInformationOverflowException
    Inherits ProductSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductSaleInformationCondition As String)
        MyBase.New("ProductSaleInformation Overflow")
        m_Condition = ProductSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentProductSaleInformationException
    Inherits ProductSaleInformationException
    Public Sub New()
        MyBase.New("No Current ProductSaleInformation")
    End Sub
End Class

#End Region

#Region " ProductStrength "

''' <summary>
''' Root of the ProductStrength types.
''' </summary>
<Serializable()> _
Public Class ProductStrengthException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for ProductStrengthException also takes this.
''' </summary>
<Serializable()> _
Public Class ProductStrengthNotFoundException
    Inherits ProductStrengthException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 5" returns "ID = 5".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductStrengthCondition As String)
        MyBase.New("ProductStrength Not Found")
        m_Condition = ProductStrengthCondition
    End Sub
End Class

''' <summary>
''' Stores its condition privately.
''' </summary>
<Serializable()> _
Public Class ProductStrengthOverflowException
    Inherits ProductStrengthException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductStrengthCondition As String)
        MyBase.New("ProductStrength Overflow")
        m_Condition = ProductStrengthCondition
    End Sub
End Class

''' <summary>
''' Fixed text only.
''' </summary>
<Serializable()> _
Public Class NoCurrentProductStrengthException
    Inherits ProductStrengthException
    Public Sub New()
        MyBase.New("No Current ProductStrength")
    End Sub
End Class

#End Region

#Region " ProductSupplierLink "

''' <summary>
''' ProductSupplierLinkException is not derived from ManufacturerSupplierLinkException or
''' L_ProductException.
''' </summary>
<Serializable()> _
Public Class ProductSupplierLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is kept out of Message.
''' </summary>
<Serializable()> _
Public Class ProductSupplierLinkNotFoundException
    Inherits ProductSupplierLinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both give the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductSupplierLinkCondition As String)
        MyBase.New("ProductSupplierLink Not Found")
        m_Condition = ProductSupplierLinkCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ProductSupplierLinkOverflowException
    Inherits ProductSupplierLinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductSupplierLinkCondition As String)
        MyBase.New("ProductSupplierLink Overflow")
        m_Condition = ProductSupplierLinkCondition
    End Sub
End Class

''' <summary>
''' No condition.
''' </summary>
<Serializable()> _
Public Class NoCurrentProductSupplierLinkException
    Inherits ProductSupplierLinkException
    Public Sub New()
        MyBase.New("No Current ProductSupplierLink")
    End Sub
End Class

#End Region

#Region " ProductTrans "

''' <summary>
''' Root of the ProductTrans types, separate from PurchaseTransException.
''' </summary>
<Serializable()> _
Public Class ProductTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before ProductTransException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class ProductTransNotFoundException
    Inherits ProductTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 13" is returned as written.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductTransCondition As String)
        MyBase.New("ProductTrans Not Found")
        m_Condition = ProductTransCondition
    End Sub
End Class

''' <summary>
''' Holds its own condition, fixed after construction.
''' </summary>
<Serializable()> _
Public Class ProductTransOverflowException
    Inherits ProductTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductTransCondition As String)
        MyBase.New("ProductTrans Overflow")
        m_Condition = ProductTransCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentProductTransException
    Inherits ProductTransException
    Public Sub New()
        MyBase.New("No Current ProductTrans")
    End Sub
End Class

#End Region

#Region " ProductUOM "

''' <summary>
''' The name ProductUOM is used as written in the type names and messages.
''' </summary>
<Serializable()> _
Public Class ProductUOMException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The failed condition stays separate from Message.
''' </summary>
<Serializable()> _
Public Class ProductUOMNotFoundException
    Inherits ProductUOMException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductUOMCondition As String)
        MyBase.New("ProductUOM Not Found")
        m_Condition = ProductUOMCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ProductUOMOverflowException
    Inherits ProductUOMException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProductUOMCondition As String)
        MyBase.New("ProductUOM Overflow")
        m_Condition = ProductUOMCondition
    End Sub
End Class

''' <summary>
''' Fixed message only.
''' </summary>
<Serializable()> _
Public Class NoCurrentProductUOMException
    Inherits ProductUOMException
    Public Sub New()
        MyBase.New("No Current ProductUOM")
    End Sub
End Class

#End Region

#Region " ProformaBillPayments "

''' <summary>
''' Root of the ProformaBillPayments types.
''' </summary>
<Serializable()> _
Public Class ProformaBillPaymentsException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for ProformaBillPaymentsException also receives this.
''' </summary>
<Serializable()> _
Public Class ProformaBillPaymentsNotFoundException
    Inherits ProformaBillPaymentsException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" returns the placeholder and "ID = 2" returns "ID = 2".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProformaBillPaymentsCondition As String)
        MyBase.New("ProformaBillPayments Not Found")
        m_Condition = ProformaBillPaymentsCondition
    End Sub
End Class

''' <summary>
''' Stores its condition privately.
''' </summary>
<Serializable()> _
Public Class ProformaBillPaymentsOverflowException
    Inherits ProformaBillPaymentsException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProformaBillPaymentsCondition As String)
        MyBase.New("ProformaBillPayments Overflow")
        m_Condition = ProformaBillPaymentsCondition
    End Sub
End Class

''' <summary>
''' No arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentProformaBillPaymentsException
    Inherits ProformaBillPaymentsException
    Public Sub New()
        MyBase.New("No Current ProformaBillPayments")
    End Sub
End Class

#End Region

#Region " ProformaProductSaleInformation "

''' <summary>
''' Root of the ProformaProductSaleInformation types, separate from
''' ProformaSaleInformationException.
''' </summary>
<Serializable()> _
Public Class ProformaProductSaleInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised with the condition that matched nothing.
''' </summary>
<Serializable()> _
Public Class ProformaProductSaleInformationNotFoundException
    Inherits ProformaProductSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace is returned unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProformaProductSaleInformationCondition As String)
        MyBase.New("ProformaProductSaleInformation Not Found")
        m_Condition = ProformaProductSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ProformaProductSaleInformationOverflowException
    Inherits ProformaProductSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProformaProductSaleInformationCondition As String)
        MyBase.New("ProformaProductSaleInformation Overflow")
        m_Condition = ProformaProductSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Fixed text only.
''' </summary>
<Serializable()> _
Public Class NoCurrentProformaProductSaleInformationException
    Inherits ProformaProductSaleInformationException
    Public Sub New()
        MyBase.New("No Current ProformaProductSaleInformation")
    End Sub
End Class

#End Region

#Region " ProformaSaleInformation "

''' <summary>
''' Forwards its message unchanged.
''' </summary>
<Serializable()> _
Public Class ProformaSaleInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before ProformaSaleInformationException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class ProformaSaleInformationNotFoundException
    Inherits ProformaSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 7" gives "ID = 7".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProformaSaleInformationCondition As String)
        MyBase.New("ProformaSaleInformation Not Found")
        m_Condition = ProformaSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Holds its own condition privately.
''' </summary>
<Serializable()> _
Public Class ProformaSaleInformationOverflowException
    Inherits ProformaSaleInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProformaSaleInformationCondition As String)
        MyBase.New("ProformaSaleInformation Overflow")
        m_Condition = ProformaSaleInformationCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentProformaSaleInformationException
    Inherits ProformaSaleInformationException
    Public Sub New()
        MyBase.New("No Current ProformaSaleInformation")
    End Sub
End Class

#End Region

#Region " ProformaSalesCreditDebitInfo "

''' <summary>
''' ProformaSalesCreditDebitInfoException is not derived from PurchaseCreditDebitInfoException.
''' </summary>
<Serializable()> _
Public Class ProformaSalesCreditDebitInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is kept out of Message.
''' </summary>
<Serializable()> _
Public Class ProformaSalesCreditDebitInfoNotFoundException
    Inherits ProformaSalesCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Nothing and "" both yield the placeholder.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProformaSalesCreditDebitInfoCondition As String)
        MyBase.New("ProformaSalesCreditDebitInfo Not Found")
        m_Condition = ProformaSalesCreditDebitInfoCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ProformaSalesCreditDebitInfoOverflowException
    Inherits ProformaSalesCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ProformaSalesCreditDebitInfoCondition As String)
        MyBase.New("ProformaSalesCreditDebitInfo Overflow")
        m_Condition = ProformaSalesCreditDebitInfoCondition
    End Sub
End Class

''' <summary>
''' No condition.
''' </summary>
<Serializable()> _
Public Class NoCurrentProformaSalesCreditDebitInfoException
    Inherits ProformaSalesCreditDebitInfoException
    Public Sub New()
        MyBase.New("No Current ProformaSalesCreditDebitInfo")
    End Sub
End Class

#End Region

#Region " PurchaseBasedRateMaster "

''' <summary>
''' Root of the PurchaseBasedRateMaster types.
''' </summary>
<Serializable()> _
Public Class PurchaseBasedRateMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A Catch for PurchaseBasedRateMasterException also takes this.
''' </summary>
<Serializable()> _
Public Class PurchaseBasedRateMasterNotFoundException
    Inherits PurchaseBasedRateMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ID = 3" is returned unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PurchaseBasedRateMasterCondition As String)
        MyBase.New("PurchaseBasedRateMaster Not Found")
        m_Condition = PurchaseBasedRateMasterCondition
    End Sub
End Class

''' <summary>
''' Stores its condition privately.
''' </summary>
<Serializable()> _
Public Class PurchaseBasedRateMasterOverflowException
    Inherits PurchaseBasedRateMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PurchaseBasedRateMasterCondition As String)
        MyBase.New("PurchaseBasedRateMaster Overflow")
        m_Condition = PurchaseBasedRateMasterCondition
    End Sub
End Class

''' <summary>
''' Fixed text only.
''' </summary>
<Serializable()> _
Public Class NoCurrentPurchaseBasedRateMasterException
    Inherits PurchaseBasedRateMasterException
    Public Sub New()
        MyBase.New("No Current PurchaseBasedRateMaster")
    End Sub
End Class

#End Region

#Region " PurchaseCreditDebitInfo "

''' <summary>
''' Forwards its message unchanged.
''' </summary>
<Serializable()> _
Public Class PurchaseCreditDebitInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Raised with the failing condition; Message stays fixed.
''' </summary>
<Serializable()> _
Public Class PurchaseCreditDebitInfoNotFoundException
    Inherits PurchaseCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Never returns Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PurchaseCreditDebitInfoCondition As String)
        MyBase.New("PurchaseCreditDebitInfo Not Found")
        m_Condition = PurchaseCreditDebitInfoCondition
    End Sub
End Class

''' <summary>
''' Read back through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PurchaseCreditDebitInfoOverflowException
    Inherits PurchaseCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PurchaseCreditDebitInfoCondition As String)
        MyBase.New("PurchaseCreditDebitInfo Overflow")
        m_Condition = PurchaseCreditDebitInfoCondition
    End Sub
End Class

''' <summary>
''' Parameterless.
''' </summary>
<Serializable()> _
Public Class NoCurrentPurchaseCreditDebitInfoException
    Inherits PurchaseCreditDebitInfoException
    Public Sub New()
        MyBase.New("No Current PurchaseCreditDebitInfo")
    End Sub
End Class

#End Region

#Region " PurchaseModifiedInformation "

''' <summary>
''' Root of the PurchaseModifiedInformation types, separate from POModifiedInformationException.
''' </summary>
<Serializable()> _
Public Class PurchaseModifiedInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catch it before PurchaseModifiedInformationException to read FailedCondition.
''' </summary>
<Serializable()> _
Public Class PurchaseModifiedInformationNotFoundException
    Inherits PurchaseModifiedInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "" gives the placeholder and "ID = 11" gives "ID = 11".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PurchaseModifiedInformationCondition As String)
        MyBase.New("PurchaseModifiedInformation Not Found")
        m_Condition = PurchaseModifiedInformationCondition
    End Sub
End Class

''' <summary>
''' Holds its own condition, fixed after construction.
''' </summary>
<Serializable()> _
Public Class PurchaseModifiedInformationOverflowException
    Inherits PurchaseModifiedInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PurchaseModifiedInformationCondition As String)
        MyBase.New("PurchaseModifiedInformation Overflow")
        m_Condition = PurchaseModifiedInformationCondition
    End Sub
End Class

''' <summary>
''' No arguments.
''' </summary>
<Serializable()> _
Public Class NoCurrentPurchaseModifiedInformationException
    Inherits PurchaseModifiedInformationException
    Public Sub New()
        MyBase.New("No Current PurchaseModifiedInformation")
    End Sub
End Class

#End Region

#Region " PurchaseTrans "

''' <summary>
''' PurchaseTransException derives from DShopaidException, not from ProductTransException, so a
''' ProductTrans Catch does not take these types.
''' </summary>
<Serializable()> _
Public Class PurchaseTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The condition is kept apart from Message.
''' </summary>
<Serializable()> _
Public Class PurchaseTransNotFoundException
    Inherits PurchaseTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Whitespace-only text is returned as is.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PurchaseTransCondition As String)
        MyBase.New("PurchaseTrans Not Found")
        m_Condition = PurchaseTransCondition
    End Sub
End Class

''' <summary>
''' Read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class PurchaseTransOverflowException
    Inherits PurchaseTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal PurchaseTransCondition As String)
        MyBase.New("PurchaseTrans Overflow")
        m_Condition = PurchaseTransCondition
    End Sub
End Class

''' <summary>
''' Fixed message "No Current PurchaseTrans"; no condition is carried.
''' </summary>
<Serializable()> _
Public Class NoCurrentPurchaseTransException
    Inherits PurchaseTransException
    Public Sub New()
        MyBase.New("No Current PurchaseTrans")
    End Sub
End Class

#End Region

