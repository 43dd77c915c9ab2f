' Declares serializable exception types for a series of data entities, with one region per entity
' and a shared layout in most regions. Where a region declares its entity's base type, that type
' derives from DShopaidException and passes the caller's message through. The not-found and
' overflow subtypes pass a fixed message up instead and keep a caller-supplied condition string in
' a private field, which they return through FailedCondition or OverflowCondition. The no-current
' subtypes carry only a fixed message. The condition never becomes part of the message, so a
' handler that needs it must catch or cast to the concrete subtype.
#Region " GiftCardType "
''' <summary>
''' Carries the fixed "GiftCardType Not Found" text plus a caller-supplied condition. Because it
''' derives from GiftCardTypeException, a Catch on that type also receives it. The condition can be
''' read only through FailedCondition.
''' </summary>
<Serializable()> Public Class GiftCardTypeNotFoundException : Inherits GiftCardTypeException

    ''' <summary>
    ''' Written only by the constructor, and private with no setter, so the value a handler reads is
    ''' exactly what was passed where the exception was created.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB's <> treats Nothing as equal to an empty string, so a condition of Nothing or ""
            ' both yield the fallback text, while "TypeCode = 'GC1'" comes back unchanged. The
            ' fallback is returned on each read and is never stored in m_Condition.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GiftCardTypeCondition As String)

        ' VB requires MyBase.New to be the first statement of a constructor, so the fixed message
        ' is set before the condition is stored. The condition is never appended to that message.
        MyBase.New("GiftCardType Not Found")

        m_Condition = GiftCardTypeCondition

    End Sub

End Class

''' <summary>
''' Same shape as the not-found type, but it exposes the stored text as OverflowCondition. A handler
''' that catches both through their shared base has to test the concrete type to know which property
''' to read.
''' </summary>
<Serializable()> Public Class GiftCardTypeOverflowException : Inherits GiftCardTypeException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GiftCardTypeCondition As String)

        MyBase.New("GiftCardType Overflow")

        ' Stores the caller's text as given, without trimming or checking it. An empty or Nothing
        ' value is replaced only at read time, by the property's fallback.
        m_Condition = GiftCardTypeCondition

    End Sub

End Class

''' <summary>
''' Has no condition field or property, so its type and fixed message are all it carries. Handlers
''' tell it apart from the other two subtypes by type, not by text.
''' </summary>
<Serializable()> Public Class NoCurrentGiftCardTypeException : Inherits GiftCardTypeException

    Public Sub New()

        MyBase.New("No Current GiftCardType")

    End Sub

End Class

#End Region

#Region " GiftVoucherDenomination "
''' <summary>
''' Base type for this entity's exceptions. Since it derives from DShopaidException, a Catch on
''' DShopaidException also takes the three subtypes below.
''' </summary>
<Serializable()> Public Class GiftVoucherDenominationException : Inherits DShopaidException

    ''' <summary>
    ''' Passes the caller's text straight to the base. The subtypes call this constructor with fixed
    ''' strings, so only code that throws this base type directly chooses its own message.
    ''' </summary>
    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

''' <summary>
''' VB tries Catch clauses in order and uses the first match. A Catch for this type must therefore
''' come before one for GiftVoucherDenominationException, or the base clause takes the exception
''' first.
''' </summary>
<Serializable()> Public Class GiftVoucherDenominationNotFoundException : Inherits GiftVoucherDenominationException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition made of a single space passes this test and is returned as is; only
            ' Nothing and the empty string count as missing here.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GiftVoucherDenominationCondition As String)

        MyBase.New("GiftVoucherDenomination Not Found")

        m_Condition = GiftVoucherDenominationCondition

    End Sub

End Class

<Serializable()> Public Class GiftVoucherDenominationOverflowException : Inherits GiftVoucherDenominationException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Accepts any string, including Nothing, without validation, so what the condition describes
    ''' is decided entirely by the throwing code.
    ''' </summary>
    Public Sub New(ByVal GiftVoucherDenominationCondition As String)

        MyBase.New("GiftVoucherDenomination Overflow")

        m_Condition = GiftVoucherDenominationCondition

    End Sub

End Class

''' <summary>
''' Built without arguments, unlike the not-found and overflow types, which always take a condition
''' string even when it is empty.
''' </summary>
<Serializable()> Public Class NoCurrentGiftVoucherDenominationException : Inherits GiftVoucherDenominationException

    Public Sub New()

        MyBase.New("No Current GiftVoucherDenomination")

    End Sub

End Class

#End Region

#Region " GiftVoucher "
''' <summary>
''' SerializableAttribute is not inherited by derived classes, so each class here carries it itself.
''' A new subtype added without it is not marked for runtime serialization, even though its base is.
''' </summary>
<Serializable()> Public Class GiftVoucherException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

''' <summary>
''' A handler that catches GiftVoucherException sees neither FailedCondition nor OverflowCondition,
''' so it must TryCast to this type to read the stored condition.
''' </summary>
<Serializable()> Public Class GiftVoucherNotFoundException : Inherits GiftVoucherException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' New GiftVoucherNotFoundException("VoucherNo = 1005").FailedCondition yields
            ' "VoucherNo = 1005", while New GiftVoucherNotFoundException(Nothing).FailedCondition
            ' yields the fallback sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GiftVoucherCondition As String)

        MyBase.New("GiftVoucher Not Found")

        m_Condition = GiftVoucherCondition

    End Sub

End Class

''' <summary>
''' Its fixed message differs from the not-found type's only in the word after the entity name. Code
''' that distinguishes the two should test the type rather than parse the text.
''' </summary>
<Serializable()> Public Class GiftVoucherOverflowException : Inherits GiftVoucherException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GiftVoucherCondition As String)

        MyBase.New("GiftVoucher Overflow")

        m_Condition = GiftVoucherCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentGiftVoucherException : Inherits GiftVoucherException

    Public Sub New()

        MyBase.New("No Current GiftVoucher")

    End Sub

End Class

#End Region

#Region " GiftVoucherType "
''' <summary>
''' Root of the GiftVoucherType family, so catching it covers the not-found, overflow and no-current
''' types declared after it.
''' </summary>
<Serializable()> Public Class GiftVoucherTypeException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

''' <summary>
''' The parameter name ties the condition to this entity, but the string is free-form; the class
''' only stores it and returns it.
''' </summary>
<Serializable()> Public Class GiftVoucherTypeNotFoundException : Inherits GiftVoucherTypeException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GiftVoucherTypeCondition As String)

        MyBase.New("GiftVoucherType Not Found")

        m_Condition = GiftVoucherTypeCondition

    End Sub

End Class

<Serializable()> Public Class GiftVoucherTypeOverflowException : Inherits GiftVoucherTypeException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Reading the property twice on an instance built with "" gives the fallback both
            ' times, because m_Condition stays empty.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GiftVoucherTypeCondition As String)

        MyBase.New("GiftVoucherType Overflow")

        m_Condition = GiftVoucherTypeCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentGiftVoucherTypeException : Inherits GiftVoucherTypeException

    Public Sub New()

        MyBase.New("No Current GiftVoucherType")

    End Sub

End Class

#End Region

#Region " GraphSettings4Module "
''' <summary>
''' Gives GraphSettings4Module failures a common catchable type that sits between its three subtypes
''' and DShopaidException.
''' </summary>
<Serializable()> Public Class GraphSettings4ModuleException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class GraphSettings4ModuleNotFoundException : Inherits GraphSettings4ModuleException

    ''' <summary>
    ''' Holds the condition for the life of the exception object; nothing in the class can change it
    ''' once the constructor returns.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GraphSettings4ModuleCondition As String)

        ' The base receives "GraphSettings4Module Not Found" whatever condition is passed, so two
        ' throws with different conditions share identical message text.
        MyBase.New("GraphSettings4Module Not Found")

        m_Condition = GraphSettings4ModuleCondition

    End Sub

End Class

<Serializable()> Public Class GraphSettings4ModuleOverflowException : Inherits GraphSettings4ModuleException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Unlike the base constructor, this one takes a condition rather than a message, because the
    ''' class fixes the message itself.
    ''' </summary>
    Public Sub New(ByVal GraphSettings4ModuleCondition As String)

        MyBase.New("GraphSettings4Module Overflow")

        m_Condition = GraphSettings4ModuleCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentGraphSettings4ModuleException : Inherits GraphSettings4ModuleException

    Public Sub New()

        MyBase.New("No Current GraphSettings4Module")

    End Sub

End Class

#End Region

#Region " Group "
''' <summary>
''' Catching GroupException handles every failure type in this region at once. Catching a subtype
''' lets its siblings pass on to an outer handler.
''' </summary>
<Serializable()> Public Class GroupException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

''' <summary>
''' A Catch for GroupException placed ahead of a Catch for this type would receive the exception
''' first, because VB stops at the first matching clause.
''' </summary>
<Serializable()> Public Class GroupNotFoundException : Inherits GroupException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GroupCondition As String)

        MyBase.New("Group Not Found")

        m_Condition = GroupCondition

    End Sub

End Class

<Serializable()> Public Class GroupOverflowException : Inherits GroupException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The check is a VB string comparison, not a call on the string, so it does not throw
            ' when m_Condition is Nothing; it takes the fallback branch instead.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal GroupCondition As String)

        MyBase.New("Group Overflow")

        m_Condition = GroupCondition

    End Sub

End Class

''' <summary>
''' Records no condition, so the three-word fixed message is all this type contributes.
''' </summary>
<Serializable()> Public Class NoCurrentGroupException : Inherits GroupException

    Public Sub New()

        MyBase.New("No Current Group")

    End Sub

End Class

#End Region

#Region " H_BillPayment "
''' <summary>
''' Shared base for the H_BillPayment failures. Code that only needs to know a failure came from
''' this entity can catch this single type.
''' </summary>
<Serializable()> Public Class H_BillPaymentException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class H_BillPaymentNotFoundException : Inherits H_BillPaymentException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the field's string, or the fallback when the field is Nothing or empty.
            ' Reading the property has no side effects.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal H_BillPaymentCondition As String)

        MyBase.New("H_BillPayment Not Found")

        m_Condition = H_BillPaymentCondition

    End Sub

End Class

<Serializable()> Public Class H_BillPaymentOverflowException : Inherits H_BillPaymentException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal H_BillPaymentCondition As String)

        ' The text passed up is the same for every instance, so any detail about what overflowed
        ' travels only in m_Condition.
        MyBase.New("H_BillPayment Overflow")

        m_Condition = H_BillPaymentCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentH_BillPaymentException : Inherits H_BillPaymentException

    Public Sub New()

        MyBase.New("No Current H_BillPayment")

    End Sub

End Class

#End Region

#Region " H_IndentInformation "
''' <summary>
''' Derives directly from DShopaidException, not from IndentInformationException further down. A
''' Catch on IndentInformationException therefore does not receive these types, and the reverse
''' holds too.
''' </summary>
<Serializable()> Public Class H_IndentInformationException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class H_IndentInformationNotFoundException : Inherits H_IndentInformationException

    ''' <summary>
    ''' Kept apart from the base message, so a handler that logs only the message loses the
    ''' condition text.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal H_IndentInformationCondition As String)

        MyBase.New("H_IndentInformation Not Found")

        m_Condition = H_IndentInformationCondition

    End Sub

End Class

<Serializable()> Public Class H_IndentInformationOverflowException : Inherits H_IndentInformationException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' The argument may be Nothing without error; the property later substitutes its fallback for
    ''' it.
    ''' </summary>
    Public Sub New(ByVal H_IndentInformationCondition As String)

        MyBase.New("H_IndentInformation Overflow")

        m_Condition = H_IndentInformationCondition

    End Sub

End Class

''' <summary>
''' Carries no condition, so it cannot say which lookup lacked a current record; only its type and
''' fixed text reach the handler.
''' </summary>
<Serializable()> Public Class NoCurrentH_IndentInformationException : Inherits H_IndentInformationException

    Public Sub New()

        MyBase.New("No Current H_IndentInformation")

    End Sub

End Class

#End Region

#Region " H_ProductSaleInformation "
''' <summary>
''' Its constructor takes any message. The three subtypes below route their fixed text through it to
''' DShopaidException.
''' </summary>
<Serializable()> Public Class H_ProductSaleInformationException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class H_ProductSaleInformationNotFoundException : Inherits H_ProductSaleInformationException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback sentence is the same literal in every condition property in this file.
            ' A handler therefore cannot tell from that text alone which entity raised the
            ' exception.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal H_ProductSaleInformationCondition As String)

        MyBase.New("H_ProductSaleInformation Not Found")

        m_Condition = H_ProductSaleInformationCondition

    End Sub

End Class

<Serializable()> Public Class H_ProductSaleInformationOverflowException : Inherits H_ProductSaleInformationException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' The condition is stored after the base call, so it is set by the time the constructor
    ''' returns and the exception can be thrown.
    ''' </summary>
    Public Sub New(ByVal H_ProductSaleInformationCondition As String)

        MyBase.New("H_ProductSaleInformation Overflow")

        m_Condition = H_ProductSaleInformationCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentH_ProductSaleInformationException : Inherits H_ProductSaleInformationException

    Public Sub New()

        MyBase.New("No Current H_ProductSaleInformation")

    End Sub

End Class

#End Region

#Region " H_PurchaseTrans "
''' <summary>
''' Base of the H_PurchaseTrans family; it adds no members of its own beyond the message-taking
''' constructor.
''' </summary>
<Serializable()> Public Class H_PurchaseTransException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class H_PurchaseTransNotFoundException : Inherits H_PurchaseTransException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' New H_PurchaseTransNotFoundException("TransNo = 42").FailedCondition returns
            ' "TransNo = 42"; with "" it returns "Condition not specified in the exception".
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal H_PurchaseTransCondition As String)

        MyBase.New("H_PurchaseTrans Not Found")

        m_Condition = H_PurchaseTransCondition

    End Sub

End Class

<Serializable()> Public Class H_PurchaseTransOverflowException : Inherits H_PurchaseTransException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Same contract as the not-found constructor, except that the stored text is later read
    ''' through OverflowCondition.
    ''' </summary>
    Public Sub New(ByVal H_PurchaseTransCondition As String)

        MyBase.New("H_PurchaseTrans Overflow")

        m_Condition = H_PurchaseTransCondition

    End Sub

End Class

''' <summary>
''' Handlers that want any H_PurchaseTrans failure can catch the base instead of listing this type
''' and its siblings.
''' </summary>
<Serializable()> Public Class NoCurrentH_PurchaseTransException : Inherits H_PurchaseTransException

    Public Sub New()

        MyBase.New("No Current H_PurchaseTrans")

    End Sub

End Class

#End Region

#Region " H_SaleInformation "
''' <summary>
''' A separate root under DShopaidException, distinct from H_ProductSaleInformationException despite
''' the similar name. A Catch on one does not take the other's exceptions.
''' </summary>
<Serializable()> Public Class H_SaleInformationException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class H_SaleInformationNotFoundException : Inherits H_SaleInformationException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Only the literal empty string and Nothing trigger the fallback; a condition such as
            ' "0" or "-" is returned unchanged.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal H_SaleInformationCondition As String)

        MyBase.New("H_SaleInformation Not Found")

        m_Condition = H_SaleInformationCondition

    End Sub

End Class

<Serializable()> Public Class H_SaleInformationOverflowException : Inherits H_SaleInformationException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal H_SaleInformationCondition As String)

        ' Fixed message text, so the entity name in it is the same for every H_SaleInformation
        ' overflow, whatever the condition says.
        MyBase.New("H_SaleInformation Overflow")

        m_Condition = H_SaleInformationCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentH_SaleInformationException : Inherits H_SaleInformationException

    Public Sub New()

        MyBase.New("No Current H_SaleInformation")

    End Sub

End Class

#End Region

#Region " HallMaster "
''' <summary>
''' Base type whose subtypes fix their own messages, so HallMasterException thrown directly is the
''' only type in this region that carries caller-chosen message text.
''' </summary>
<Serializable()> Public Class HallMasterException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class HallMasterNotFoundException : Inherits HallMasterException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' With New HallMasterNotFoundException("HallId = 3"), this returns "HallId = 3"; the
            ' field is not changed by the read.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal HallMasterCondition As String)

        MyBase.New("HallMaster Not Found")

        m_Condition = HallMasterCondition

    End Sub

End Class

<Serializable()> Public Class HallMasterOverflowException : Inherits HallMasterException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal HallMasterCondition As String)

        ' Because the base call must come first, the field is still Nothing while the base
        ' constructor runs. Anything reading OverflowCondition during that call would get the
        ' fallback.
        MyBase.New("HallMaster Overflow")

        m_Condition = HallMasterCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentHallMasterException : Inherits HallMasterException

    Public Sub New()

        MyBase.New("No Current HallMaster")

    End Sub

End Class

#End Region

#Region " HouseKeepingLogFile "
''' <summary>
''' Shared base for the HouseKeepingLogFile exceptions, reached by its three subtypes through the
''' constructor that takes a message.
''' </summary>
<Serializable()> Public Class HouseKeepingLogFileException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class HouseKeepingLogFileNotFoundException : Inherits HouseKeepingLogFileException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the same reference that was passed to the constructor when it is non-empty;
            ' no formatting or prefix is added.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal HouseKeepingLogFileCondition As String)

        MyBase.New("HouseKeepingLogFile Not Found")

        m_Condition = HouseKeepingLogFileCondition

    End Sub

End Class

<Serializable()> Public Class HouseKeepingLogFileOverflowException : Inherits HouseKeepingLogFileException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal HouseKeepingLogFileCondition As String)

        MyBase.New("HouseKeepingLogFile Overflow")

        m_Condition = HouseKeepingLogFileCondition

    End Sub

End Class

''' <summary>
''' No parameters, so two instances of this type are indistinguishable except by stack trace.
''' </summary>
<Serializable()> Public Class NoCurrentHouseKeepingLogFileException : Inherits HouseKeepingLogFileException

    Public Sub New()

        MyBase.New("No Current HouseKeepingLogFile")

    End Sub

End Class

#End Region

#Region " ImportInformation "
''' <summary>
''' Catching ImportInformationException takes all three ImportInformation subtypes; catching
''' DShopaidException also takes every other entity family here whose base is declared in this file.
''' </summary>
<Serializable()> Public Class ImportInformationException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class ImportInformationNotFoundException : Inherits ImportInformationException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ImportInformationCondition As String)

        MyBase.New("ImportInformation Not Found")

        ' The only assignment to the field in this class, made once per instance.
        m_Condition = ImportInformationCondition

    End Sub

End Class

<Serializable()> Public Class ImportInformationOverflowException : Inherits ImportInformationException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' A condition of Nothing is reported as "Condition not specified in the exception",
            ' just as "" is, so handlers cannot distinguish the two.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal ImportInformationCondition As String)

        MyBase.New("ImportInformation Overflow")

        m_Condition = ImportInformationCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentImportInformationException : Inherits ImportInformationException

    Public Sub New()

        MyBase.New("No Current ImportInformation")

    End Sub

End Class

#End Region

#Region " IncentiveSetting "
''' <summary>
''' Root for IncentiveSetting failures. Adding a new IncentiveSetting failure type under it keeps
''' existing Catch clauses on this base working.
''' </summary>
<Serializable()> Public Class IncentiveSettingException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class IncentiveSettingNotFoundException : Inherits IncentiveSettingException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Reading this property on an instance created with Nothing returns the fallback
            ' string, never Nothing, so callers need no null check on the result.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IncentiveSettingCondition As String)

        MyBase.New("IncentiveSetting Not Found")

        m_Condition = IncentiveSettingCondition

    End Sub

End Class

<Serializable()> Public Class IncentiveSettingOverflowException : Inherits IncentiveSettingException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IncentiveSettingCondition As String)

        MyBase.New("IncentiveSetting Overflow")

        m_Condition = IncentiveSettingCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentIncentiveSettingException : Inherits IncentiveSettingException

    Public Sub New()

        ' The message is a constant string, so it carries no detail about which IncentiveSetting
        ' was expected.
        MyBase.New("No Current IncentiveSetting")

    End Sub

End Class

#End Region

#Region " IndentInfo4HdrMod "
''' <summary>
''' IndentInfo4HdrModException and IndentInfoException below are siblings under DShopaidException.
''' Neither one catches the other's exceptions despite the shared name prefix.
''' </summary>
<Serializable()> Public Class IndentInfo4HdrModException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class IndentInfo4HdrModNotFoundException : Inherits IndentInfo4HdrModException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The test happens on every read rather than once at construction, so the field keeps
            ' the raw argument, including Nothing.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IndentInfo4HdrModCondition As String)

        MyBase.New("IndentInfo4HdrMod Not Found")

        m_Condition = IndentInfo4HdrModCondition

    End Sub

End Class

<Serializable()> Public Class IndentInfo4HdrModOverflowException : Inherits IndentInfo4HdrModException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IndentInfo4HdrModCondition As String)

        ' The fixed text names the entity and the word Overflow only; the detail goes to
        ' m_Condition on the next line.
        MyBase.New("IndentInfo4HdrMod Overflow")

        m_Condition = IndentInfo4HdrModCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentIndentInfo4HdrModException : Inherits IndentInfo4HdrModException

    Public Sub New()

        MyBase.New("No Current IndentInfo4HdrMod")

    End Sub

End Class

#End Region

#Region " IndentInfo "
''' <summary>
''' Separate from the IndentInfo4HdrMod, IndentInformation and H_IndentInformation families. Each
''' needs its own Catch unless DShopaidException is caught.
''' </summary>
<Serializable()> Public Class IndentInfoException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class IndentInfoNotFoundException : Inherits IndentInfoException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' "IndentNo = 12" is returned as given, and "" becomes the fallback sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IndentInfoCondition As String)

        MyBase.New("IndentInfo Not Found")

        m_Condition = IndentInfoCondition

    End Sub

End Class

<Serializable()> Public Class IndentInfoOverflowException : Inherits IndentInfoException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    ''' <summary>
    ''' Takes no message argument; callers control only the condition, and the class chooses the
    ''' message.
    ''' </summary>
    Public Sub New(ByVal IndentInfoCondition As String)

        MyBase.New("IndentInfo Overflow")

        m_Condition = IndentInfoCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentIndentInfoException : Inherits IndentInfoException

    Public Sub New()

        MyBase.New("No Current IndentInfo")

    End Sub

End Class

#End Region

#Region " IndentInformation "
''' <summary>
''' Base for the IndentInformation types. The H_IndentInformation types earlier in the file do not
''' derive from it.
''' </summary>
<Serializable()> Public Class IndentInformationException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class IndentInformationNotFoundException : Inherits IndentInformationException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Fallback applies when the field is Nothing or empty; any other string, including
            ' whitespace, is returned verbatim.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IndentInformationCondition As String)

        MyBase.New("IndentInformation Not Found")

        m_Condition = IndentInformationCondition

    End Sub

End Class

<Serializable()> Public Class IndentInformationOverflowException : Inherits IndentInformationException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IndentInformationCondition As String)

        MyBase.New("IndentInformation Overflow")

        m_Condition = IndentInformationCondition

    End Sub

End Class

''' <summary>
''' Handlers that need to tell this case apart from a not-found lookup must catch this type
''' specifically, because the base catch merges them.
''' </summary>
<Serializable()> Public Class NoCurrentIndentInformationException : Inherits IndentInformationException

    Public Sub New()

        MyBase.New("No Current IndentInformation")

    End Sub

End Class

#End Region

#Region " IndentProductGroup "
''' <summary>
''' Common base so that IndentProductGroup failures can be caught together without also catching
''' other entities' exceptions.
''' </summary>
<Serializable()> Public Class IndentProductGroupException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class IndentProductGroupNotFoundException : Inherits IndentProductGroupException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IndentProductGroupCondition As String)

        ' Both instances of this not-found type get the same message, so only FailedCondition
        ' distinguishes one failed lookup from another.
        MyBase.New("IndentProductGroup Not Found")

        m_Condition = IndentProductGroupCondition

    End Sub

End Class

<Serializable()> Public Class IndentProductGroupOverflowException : Inherits IndentProductGroupException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' No trimming is done, so a condition of "  " counts as present and is returned as two
            ' spaces.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal IndentProductGroupCondition As String)

        MyBase.New("IndentProductGroup Overflow")

        m_Condition = IndentProductGroupCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentIndentProductGroupException : Inherits IndentProductGroupException

    Public Sub New()

        MyBase.New("No Current IndentProductGroup")

    End Sub

End Class

#End Region

#Region " InputParameter4LinkedReport "
''' <summary>
''' Base for InputParameter4LinkedReport failures; like the other bases, it forwards its message
''' unchanged to DShopaidException.
''' </summary>
<Serializable()> Public Class InputParameter4LinkedReportException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class InputParameter4LinkedReportNotFoundException : Inherits InputParameter4LinkedReportException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' With the condition "ParamName = 'FromDate'", this returns that string; with Nothing,
            ' it returns the fallback.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal InputParameter4LinkedReportCondition As String)

        MyBase.New("InputParameter4LinkedReport Not Found")

        m_Condition = InputParameter4LinkedReportCondition

    End Sub

End Class

<Serializable()> Public Class InputParameter4LinkedReportOverflowException : Inherits InputParameter4LinkedReportException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal InputParameter4LinkedReportCondition As String)

        MyBase.New("InputParameter4LinkedReport Overflow")

        m_Condition = InputParameter4LinkedReportCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentInputParameter4LinkedReportException : Inherits InputParameter4LinkedReportException

    Public Sub New()

        ' The message includes the full entity name, so log text for this type can be matched to
        ' its region by name.
        MyBase.New("No Current InputParameter4LinkedReport")

    End Sub

End Class

#End Region

#Region " InputParameter4SMS "
''' <summary>
''' InputParameter4SMSException and InputParameter4LinkedReportException are unrelated siblings, so
''' catching one leaves the other to outer handlers.
''' </summary>
<Serializable()> Public Class InputParameter4SMSException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class InputParameter4SMSNotFoundException : Inherits InputParameter4SMSException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Exposed as FailedCondition here and as OverflowCondition in the sibling type, so
            ' code reading either must know which subtype it holds.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal InputParameter4SMSCondition As String)

        MyBase.New("InputParameter4SMS Not Found")

        m_Condition = InputParameter4SMSCondition

    End Sub

End Class

<Serializable()> Public Class InputParameter4SMSOverflowException : Inherits InputParameter4SMSException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal InputParameter4SMSCondition As String)

        MyBase.New("InputParameter4SMS Overflow")

        ' Stored after the base call, so the condition is in place before any code can throw or
        ' catch the new instance.
        m_Condition = InputParameter4SMSCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentInputParameter4SMSException : Inherits InputParameter4SMSException

    Public Sub New()

        MyBase.New("No Current InputParameter4SMS")

    End Sub

End Class

#End Region

#Region " InsuranceCompany "
''' <summary>
''' Root for InsuranceCompany failures, catchable on its own or through DShopaidException.
''' </summary>
<Serializable()> Public Class InsuranceCompanyException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class InsuranceCompanyNotFoundException : Inherits InsuranceCompanyException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback literal is not localized or formatted; handlers that show it to users
            ' get this exact English sentence.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal InsuranceCompanyCondition As String)

        MyBase.New("InsuranceCompany Not Found")

        m_Condition = InsuranceCompanyCondition

    End Sub

End Class

<Serializable()> Public Class InsuranceCompanyOverflowException : Inherits InsuranceCompanyException

    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal InsuranceCompanyCondition As String)

        MyBase.New("InsuranceCompany Overflow")

        m_Condition = InsuranceCompanyCondition

    End Sub

End Class

<Serializable()> Public Class NoCurrentInsuranceCompanyException : Inherits InsuranceCompanyException

    Public Sub New()

        ' Fixed text with no condition, so instances differ only in where they were thrown.
        MyBase.New("No Current InsuranceCompany")

    End Sub

End Class

#End Region

#Region " InternalTransferHeader "
''' <summary>
''' Base for InternalTransferHeader failures; code that catches it also takes
''' InternalTransferHeaderNotFoundException.
''' </summary>
<Serializable()> Public Class InternalTransferHeaderException : Inherits DShopaidException

    Public Sub New(ByVal Message As String)

        MyBase.New(Message)

    End Sub

End Class

<Serializable()> Public Class InternalTransferHeaderNotFoundException : Inherits InternalTransferHeaderException

    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Returns the constructor's argument when it is non-empty, and otherwise the same
            ' fallback sentence used throughout this file.
            If m_Condition <> "" Then Return m_Condition Else Return "Condition not specified in the exception"
        End Get
    End Property

    Public Sub New(ByVal InternalTransferHeaderCondition As String)

        ' The text passed up is always "InternalTransferHeader Not Found"; the lookup condition
        ' that failed is kept only in m_Condition.
        MyBase.New("InternalTransferHeader Not Found")

        m_Condition = InternalTransferHeaderCondition

    End Sub

End Class

#End Region
