' Exception families that the row classes (023 Generic*, 025 Data4Sql) and the desktop helper name
' but that no part builds, written in the one pattern of the existing families (see 009
' MonthEndBatch.vb): <X>Exception over DShopaidException, <X>NotFoundException and
' <X>OverflowException keeping the failed condition, NoCurrent<X>Exception for a row already
' written or deleted. Members an existing family already has, or that no line names, are not written.

#Region " QuotationDetail "

''' <summary>
''' Defines exception types for the row entities, grouped by region, so each kind of failure can be
''' caught by its own type. In each region the entity exception derives from DShopaidException and
''' only forwards a caller's message. The NotFound, Overflow and NoCurrent types derive from that
''' entity exception, so one Catch for it takes them as well. The NotFound and Overflow types fix
''' their own message text and store a condition string in a private field. A read-only property
''' returns that string, or a fixed notice when it is empty or Nothing. The NoCurrent types take no
''' arguments and carry only a fixed message.
''' </summary>
<Serializable()> _
Public Class QuotationDetailException
    Inherits DShopaidException
    ''' <summary>
    ''' This is the only constructor, and it takes a string, so the type has no parameterless
    ''' constructor. Every class deriving from QuotationDetailException must therefore call
    ''' MyBase.New with a string as its first statement.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        ' Passes the caller's text to DShopaidException as given. Nothing here checks it for
        ' Nothing or empty, so whatever the thrower supplies is what the base receives.
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' SerializableAttribute is declared as not inherited in .NET, so a subclass does not pick it up
''' from its parent and each class here carries the attribute itself.
''' </summary>
<Serializable()> _
Public Class QuotationDetailNotFoundException
    Inherits QuotationDetailException
    ''' <summary>
    ''' Only the constructor below writes this field, and no member changes it afterwards, so a
    ''' handler always reads the condition given when the exception was built.
    ''' </summary>
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The value is recomputed on each read. VB string comparison treats Nothing as equal
            ' to "", so a condition of "" or Nothing both return the fallback notice. A condition
            ' such as "Id = 3" comes back unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    ''' <summary>
    ''' The condition is kept apart from the message text. The text handed to the base stays the
    ''' fixed "QuotationDetail Not Found", so a handler or log must read FailedCondition to learn
    ''' which search failed.
    ''' </summary>
    Public Sub New(ByVal QuotationDetailCondition As String)
        ' VB requires the base constructor call to be the first statement in a constructor, so the
        ' fixed text goes to the base before the condition is stored. As a result, the base
        ' constructor never sees the condition.
        MyBase.New("QuotationDetail Not Found")
        m_Condition = QuotationDetailCondition
    End Sub
End Class

''' <summary>
''' This type sits beside the NotFound type under QuotationDetailException, so a Catch for the
''' family root takes either one. A Catch for this specific type must come before that root Catch,
''' because VB tests Catch blocks in order and the first match wins.
''' </summary>
<Serializable()> _
Public Class QuotationDetailOverflowException
    Inherits QuotationDetailException
    Private m_Condition As String

    ''' <summary>
    ''' The property is named OverflowCondition rather than FailedCondition, and the family root
    ''' exposes neither. Code that handles both kinds must therefore cast to the concrete type to
    ''' read the stored text.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' The fallback rule matches the NotFound type: "" or Nothing yields the notice, and
            ' any other string, for example "Qty > 999", is returned exactly.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal QuotationDetailCondition As String)
        ' The fixed text "QuotationDetail Overflow" does not say which value overflowed. That
        ' detail lives only in the condition stored on the next line.
        MyBase.New("QuotationDetail Overflow")
        m_Condition = QuotationDetailCondition
    End Sub
End Class

''' <summary>
''' The type is built with no arguments, so a thrower cannot attach a condition or any extra text.
''' The type name alone identifies the case to the handler.
''' </summary>
<Serializable()> _
Public Class NoCurrentQuotationDetailException
    Inherits QuotationDetailException
    Public Sub New()
        ' Every instance passes the same fixed text, so two throws of this type cannot be told
        ' apart by their message.
        MyBase.New("No Current QuotationDetail")
    End Sub
End Class

#End Region

#Region " QuotationHeader "

''' <summary>
''' This family root is a sibling of QuotationDetailException under DShopaidException, so catching
''' one never takes the other's exceptions.
''' </summary>
<Serializable()> _
Public Class QuotationHeaderException
    Inherits DShopaidException
    ''' <summary>
    ''' Like the QuotationDetail root, this type has no parameterless constructor, so each subclass
    ''' below must supply its own message text to it.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' A thrower writes Throw New QuotationHeaderNotFoundException(cond). The constructor fixes the
''' message, so only cond varies between instances.
''' </summary>
<Serializable()> _
Public Class QuotationHeaderNotFoundException
    Inherits QuotationHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: cond = "" returns "Condition not specified in the exception", and cond
            ' = "No = 12" returns "No = 12".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal QuotationHeaderCondition As String)
        MyBase.New("QuotationHeader Not Found")
        m_Condition = QuotationHeaderCondition
    End Sub
End Class

''' <summary>
''' This Overflow type is not a subclass of the NotFound type, so a Catch for one never takes the
''' other, although both fall under QuotationHeaderException.
''' </summary>
<Serializable()> _
Public Class QuotationHeaderOverflowException
    Inherits QuotationHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal QuotationHeaderCondition As String)
        MyBase.New("QuotationHeader Overflow")
        m_Condition = QuotationHeaderCondition
    End Sub
End Class

''' <summary>
''' The class has no fields of its own, so its type and the fixed text "No Current QuotationHeader"
''' are all it carries.
''' </summary>
<Serializable()> _
Public Class NoCurrentQuotationHeaderException
    Inherits QuotationHeaderException
    Public Sub New()
        MyBase.New("No Current QuotationHeader")
    End Sub
End Class

#End Region

#Region " RackMaster "

''' <summary>
''' This is the root for the RackMaster types. A handler that wants every RackMaster exception,
''' without the wider DShopaidException, catches this type.
''' </summary>
<Serializable()> _
Public Class RackMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class RackMasterNotFoundException
    Inherits RackMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The test is a plain comparison with no trimming. A condition of two spaces is
            ' therefore returned as two spaces rather than replaced by the fallback notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    ''' <summary>
    ''' The argument is stored with no validation, and FailedCondition later returns it unchanged
    ''' unless it is empty.
    ''' </summary>
    Public Sub New(ByVal RackMasterCondition As String)
        MyBase.New("RackMaster Not Found")
        m_Condition = RackMasterCondition
    End Sub
End Class

''' <summary>
''' The message "RackMaster Overflow" differs from "RackMaster Not Found" only in its last words.
''' Code that matches on text rather than type must compare the whole string to tell them apart.
''' </summary>
<Serializable()> _
Public Class RackMasterOverflowException
    Inherits RackMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RackMasterCondition As String)
        MyBase.New("RackMaster Overflow")
        m_Condition = RackMasterCondition
    End Sub
End Class

''' <summary>
''' This type derives from RackMasterException rather than directly from DShopaidException, so Catch
''' blocks written for the family root also take it.
''' </summary>
<Serializable()> _
Public Class NoCurrentRackMasterException
    Inherits RackMasterException
    Public Sub New()
        MyBase.New("No Current RackMaster")
    End Sub
End Class

#End Region

#Region " RangeMaster "

''' <summary>
''' This is the RangeMaster family root. Its message parameter is the only way a thrower of this
''' base type can describe the error, since the type stores nothing else.
''' </summary>
<Serializable()> _
Public Class RangeMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class RangeMasterNotFoundException
    Inherits RangeMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, a condition of "From = 10 And To = 20" reads back the same, while one
            ' left as "" reads back as the fallback notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RangeMasterCondition As String)
        MyBase.New("RangeMaster Not Found")
        m_Condition = RangeMasterCondition
    End Sub
End Class

''' <summary>
''' This Overflow type keeps its condition in its own private field rather than sharing one with the
''' NotFound type. The two types are unrelated apart from their common parent.
''' </summary>
<Serializable()> _
Public Class RangeMasterOverflowException
    Inherits RangeMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Every NotFound and Overflow type here returns the same fallback sentence. The
            ' sentence alone does not identify the family that raised it; only the exception's
            ' type does.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RangeMasterCondition As String)
        MyBase.New("RangeMaster Overflow")
        m_Condition = RangeMasterCondition
    End Sub
End Class

''' <summary>
''' No constructor argument is accepted, so "No Current RangeMaster" is the whole of what this
''' exception reports.
''' </summary>
<Serializable()> _
Public Class NoCurrentRangeMasterException
    Inherits RangeMasterException
    Public Sub New()
        MyBase.New("No Current RangeMaster")
    End Sub
End Class

#End Region

#Region " RateMaster "

''' <summary>
''' This is the RateMaster family root, declared separately from RateMasterDetailException, so
''' neither family's Catch takes the other's exceptions.
''' </summary>
<Serializable()> _
Public Class RateMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class RateMasterNotFoundException
    Inherits RateMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Reading FailedCondition never returns an empty string: a blank or Nothing condition
            ' is always replaced by the notice text.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RateMasterCondition As String)
        ' Message check by text: a Contains("RateMaster") test would match this message and also
        ' "RateMasterDetail Not Found". Testing the type avoids that overlap.
        MyBase.New("RateMaster Not Found")
        m_Condition = RateMasterCondition
    End Sub
End Class

''' <summary>
''' This Overflow type shares only its parent with the NotFound type. A handler that needs the
''' overflow detail reads OverflowCondition after catching this type.
''' </summary>
<Serializable()> _
Public Class RateMasterOverflowException
    Inherits RateMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RateMasterCondition As String)
        MyBase.New("RateMaster Overflow")
        m_Condition = RateMasterCondition
    End Sub
End Class

''' <summary>
''' The class carries no condition, so a handler catching it has no failed search to report, only
''' the fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentRateMasterException
    Inherits RateMasterException
    Public Sub New()
        MyBase.New("No Current RateMaster")
    End Sub
End Class

#End Region

#Region " RateMasterDetail "

''' <summary>
''' This root covers the RateMasterDetail types. Its message passes through to DShopaidException
''' unchanged.
''' </summary>
<Serializable()> _
Public Class RateMasterDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class RateMasterDetailNotFoundException
    Inherits RateMasterDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, a condition of "Rate = 0" is returned as "Rate = 0", and a Nothing
            ' condition returns the notice, because VB compares Nothing equal to "".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RateMasterDetailCondition As String)
        MyBase.New("RateMasterDetail Not Found")
        m_Condition = RateMasterDetailCondition
    End Sub
End Class

''' <summary>
''' The fixed text "RateMasterDetail Overflow" is set before the condition is stored, following the
''' language rule that the base call comes first.
''' </summary>
<Serializable()> _
Public Class RateMasterDetailOverflowException
    Inherits RateMasterDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RateMasterDetailCondition As String)
        MyBase.New("RateMasterDetail Overflow")
        m_Condition = RateMasterDetailCondition
    End Sub
End Class

''' <summary>
''' This type is thrown without arguments. Its parent is RateMasterDetailException, not
''' RateMasterException, so a Catch for RateMasterException does not take it.
''' </summary>
<Serializable()> _
Public Class NoCurrentRateMasterDetailException
    Inherits RateMasterDetailException
    Public Sub New()
        MyBase.New("No Current RateMasterDetail")
    End Sub
End Class

#End Region

#Region " Reason "

''' <summary>
''' This is the Reason family root. Catching ReasonException does not take ReasonMaster exceptions,
''' because ReasonMasterException is a separate sibling under DShopaidException.
''' </summary>
<Serializable()> _
Public Class ReasonException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class ReasonNotFoundException
    Inherits ReasonException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback is chosen at read time, not at construction, so the field itself still
            ' holds "" or Nothing when that was what the thrower passed.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ReasonCondition As String)
        ' The text "Reason Not Found" is also a substring-style prefix of nothing else here, but a
        ' Contains("Reason") check on messages would also match the ReasonMaster texts.
        MyBase.New("Reason Not Found")
        m_Condition = ReasonCondition
    End Sub
End Class

''' <summary>
''' A Catch for this type placed after a Catch for ReasonException would never run, because the
''' earlier root Catch takes it first.
''' </summary>
<Serializable()> _
Public Class ReasonOverflowException
    Inherits ReasonException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ReasonCondition As String)
        MyBase.New("Reason Overflow")
        m_Condition = ReasonCondition
    End Sub
End Class

''' <summary>
''' This type has no constructor parameters and no properties beyond what its parents provide.
''' </summary>
<Serializable()> _
Public Class NoCurrentReasonException
    Inherits ReasonException
    Public Sub New()
        MyBase.New("No Current Reason")
    End Sub
End Class

#End Region

#Region " ReasonMaster "

''' <summary>
''' This is the ReasonMaster family root. A handler for both Reason and ReasonMaster errors must
''' catch both roots, or DShopaidException.
''' </summary>
<Serializable()> _
Public Class ReasonMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class ReasonMasterNotFoundException
    Inherits ReasonMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "Code = 'R1'" returns "Code = 'R1'", and "" returns "Condition not
            ' specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ReasonMasterCondition As String)
        MyBase.New("ReasonMaster Not Found")
        m_Condition = ReasonMasterCondition
    End Sub
End Class

''' <summary>
''' The condition passes through this constructor and is held only in the private field, reachable
''' through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class ReasonMasterOverflowException
    Inherits ReasonMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ReasonMasterCondition As String)
        MyBase.New("ReasonMaster Overflow")
        m_Condition = ReasonMasterCondition
    End Sub
End Class

''' <summary>
''' The fixed text "No Current ReasonMaster" is the only detail this type reports.
''' </summary>
<Serializable()> _
Public Class NoCurrentReasonMasterException
    Inherits ReasonMasterException
    Public Sub New()
        MyBase.New("No Current ReasonMaster")
    End Sub
End Class

#End Region

#Region " RecipeDetail "

''' <summary>
''' This is the RecipeDetail family root. It and RecipeHeaderException are siblings, so catching one
''' does not take the other.
''' </summary>
<Serializable()> _
Public Class RecipeDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class RecipeDetailNotFoundException
    Inherits RecipeDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The getter compares against "" with VB's <> operator, which treats Nothing as "". A
            ' Nothing condition therefore needs no separate check here.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RecipeDetailCondition As String)
        MyBase.New("RecipeDetail Not Found")
        m_Condition = RecipeDetailCondition
    End Sub
End Class

''' <summary>
''' This type's message is fixed in its constructor and cannot be overridden by a thrower. Only the
''' condition is caller-supplied.
''' </summary>
<Serializable()> _
Public Class RecipeDetailOverflowException
    Inherits RecipeDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal RecipeDetailCondition As String)
        MyBase.New("RecipeDetail Overflow")
        m_Condition = RecipeDetailCondition
    End Sub
End Class

''' <summary>
''' Thrown with New NoCurrentRecipeDetailException(), and caught by RecipeDetailException or
''' DShopaidException handlers as well as its own.
''' </summary>
<Serializable()> _
Public Class NoCurrentRecipeDetailException
    Inherits RecipeDetailException
    Public Sub New()
        MyBase.New("No Current RecipeDetail")
    End Sub
End Class

#End Region

#Region " RecipeHeader "

''' <summary>
''' The RecipeHeader region declares only this root and the NoCurrent type below, so RecipeHeader
''' code raises anything else through this constructor's message.
''' </summary>
<Serializable()> _
Public Class RecipeHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' Catching RecipeHeaderException also takes this type. Its message never varies between throws.
''' </summary>
<Serializable()> _
Public Class NoCurrentRecipeHeaderException
    Inherits RecipeHeaderException
    Public Sub New()
        MyBase.New("No Current RecipeHeader")
    End Sub
End Class

#End Region

#Region " reportsprintdesignCustomized "

''' <summary>
''' The type name starts in lower case and is used exactly so by its subclasses. Renaming any part
''' breaks their Inherits clauses.
''' </summary>
<Serializable()> _
Public Class reportsprintdesignCustomizedException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class reportsprintdesignCustomizedNotFoundException
    Inherits reportsprintdesignCustomizedException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For a condition of "Name = 'A4'", FailedCondition returns it unchanged. A blank
            ' condition returns the shared fallback notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal reportsprintdesignCustomizedCondition As String)
        ' The fixed message repeats the lower-case family name, so text matching must use the same
        ' case or compare case-insensitively.
        MyBase.New("reportsprintdesignCustomized Not Found")
        m_Condition = reportsprintdesignCustomizedCondition
    End Sub
End Class

''' <summary>
''' This region has no NoCurrent type. This Overflow type and the NotFound type are the only
''' subclasses of the family root declared here.
''' </summary>
<Serializable()> _
Public Class reportsprintdesignCustomizedOverflowException
    Inherits reportsprintdesignCustomizedException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal reportsprintdesignCustomizedCondition As String)
        MyBase.New("reportsprintdesignCustomized Overflow")
        m_Condition = reportsprintdesignCustomizedCondition
    End Sub
End Class

#End Region

#Region " reportssprintsettingsCustomized "

''' <summary>
''' This family root is distinct from reportsprintdesignCustomizedException despite the similar
''' name, so a Catch for one never takes the other.
''' </summary>
<Serializable()> _
Public Class reportssprintsettingsCustomizedException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class reportssprintsettingsCustomizedNotFoundException
    Inherits reportssprintsettingsCustomizedException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The result depends only on whether the stored condition is empty or Nothing. No
            ' formatting or trimming is applied.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal reportssprintsettingsCustomizedCondition As String)
        MyBase.New("reportssprintsettingsCustomized Not Found")
        m_Condition = reportssprintsettingsCustomizedCondition
    End Sub
End Class

''' <summary>
''' The message "reportssprintsettingsCustomized Overflow" keeps the family name exactly as spelled
''' in the type name.
''' </summary>
<Serializable()> _
Public Class reportssprintsettingsCustomizedOverflowException
    Inherits reportssprintsettingsCustomizedException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal reportssprintsettingsCustomizedCondition As String)
        MyBase.New("reportssprintsettingsCustomized Overflow")
        m_Condition = reportssprintsettingsCustomizedCondition
    End Sub
End Class

#End Region

#Region " SchemeCategory "

''' <summary>
''' This is the SchemeCategory family root. SchemeCategoryDetailException does not derive from it,
''' so each needs its own Catch.
''' </summary>
<Serializable()> _
Public Class SchemeCategoryException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SchemeCategoryNotFoundException
    Inherits SchemeCategoryException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Example: a condition of "CategoryId = 4" reads back as written, and Nothing reads
            ' back as the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SchemeCategoryCondition As String)
        MyBase.New("SchemeCategory Not Found")
        m_Condition = SchemeCategoryCondition
    End Sub
End Class

''' <summary>
''' Only the NotFound and Overflow types derive from SchemeCategoryException in this region, so a
''' Catch for the root takes just those two plus any root instances.
''' </summary>
<Serializable()> _
Public Class SchemeCategoryOverflowException
    Inherits SchemeCategoryException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SchemeCategoryCondition As String)
        MyBase.New("SchemeCategory Overflow")
        m_Condition = SchemeCategoryCondition
    End Sub
End Class

#End Region

#Region " SchemeCategoryDetail "

''' <summary>
''' This root is separate from SchemeCategoryException. A Catch for SchemeCategoryException does not
''' take SchemeCategoryDetail exceptions.
''' </summary>
<Serializable()> _
Public Class SchemeCategoryDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SchemeCategoryDetailNotFoundException
    Inherits SchemeCategoryDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The stored condition is never altered after construction, so repeated reads of
            ' FailedCondition always give the same string.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SchemeCategoryDetailCondition As String)
        MyBase.New("SchemeCategoryDetail Not Found")
        m_Condition = SchemeCategoryDetailCondition
    End Sub
End Class

''' <summary>
''' This Overflow type derives from SchemeCategoryDetailException, so a handler catching the root
''' must cast it to read OverflowCondition.
''' </summary>
<Serializable()> _
Public Class SchemeCategoryDetailOverflowException
    Inherits SchemeCategoryDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SchemeCategoryDetailCondition As String)
        MyBase.New("SchemeCategoryDetail Overflow")
        m_Condition = SchemeCategoryDetailCondition
    End Sub
End Class

#End Region

#Region " SlabMasterCommission "

''' <summary>
''' This is the SlabMasterCommission family root, which forwards its message to DShopaidException
''' with no changes.
''' </summary>
<Serializable()> _
Public Class SlabMasterCommissionException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SlabMasterCommissionNotFoundException
    Inherits SlabMasterCommissionException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "Slab = 2" returns "Slab = 2", and "" returns the fallback notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SlabMasterCommissionCondition As String)
        MyBase.New("SlabMasterCommission Not Found")
        m_Condition = SlabMasterCommissionCondition
    End Sub
End Class

''' <summary>
''' The message is fixed as "SlabMasterCommission Overflow", so the overflowing value must be put in
''' the condition if a handler is to see it.
''' </summary>
<Serializable()> _
Public Class SlabMasterCommissionOverflowException
    Inherits SlabMasterCommissionException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SlabMasterCommissionCondition As String)
        MyBase.New("SlabMasterCommission Overflow")
        m_Condition = SlabMasterCommissionCondition
    End Sub
End Class

#End Region

#Region " SMSEventsScheduler "

''' <summary>
''' This type derives from SMSEventsSchedulerException, so a Catch for that type also takes it,
''' along with the Overflow type below.
''' </summary>
<Serializable()> _
Public Class SMSEventsSchedulerNotFoundException
    Inherits SMSEventsSchedulerException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A Nothing condition gives the fallback notice, because VB's string comparison treats
            ' Nothing as "".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SMSEventsSchedulerCondition As String)
        MyBase.New("SMSEventsScheduler Not Found")
        m_Condition = SMSEventsSchedulerCondition
    End Sub
End Class

''' <summary>
''' This Overflow type shares SMSEventsSchedulerException as its parent with the NotFound type
''' above, but neither type derives from the other.
''' </summary>
<Serializable()> _
Public Class SMSEventsSchedulerOverflowException
    Inherits SMSEventsSchedulerException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SMSEventsSchedulerCondition As String)
        MyBase.New("SMSEventsScheduler Overflow")
        m_Condition = SMSEventsSchedulerCondition
    End Sub
End Class

#End Region

#Region " SMSUpdatedStatus "

''' <summary>
''' This is the SMSUpdatedStatus family root, with NotFound, Overflow and NoCurrent types beneath
''' it.
''' </summary>
<Serializable()> _
Public Class SMSUpdatedStatusException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SMSUpdatedStatusNotFoundException
    Inherits SMSUpdatedStatusException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition such as "Status = 'Sent'" is returned as given, and an empty one is
            ' replaced by the shared notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SMSUpdatedStatusCondition As String)
        MyBase.New("SMSUpdatedStatus Not Found")
        m_Condition = SMSUpdatedStatusCondition
    End Sub
End Class

''' <summary>
''' The message "SMSUpdatedStatus Overflow" is fixed, and the condition held in m_Condition is the
''' only per-instance data.
''' </summary>
<Serializable()> _
Public Class SMSUpdatedStatusOverflowException
    Inherits SMSUpdatedStatusException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SMSUpdatedStatusCondition As String)
        MyBase.New("SMSUpdatedStatus Overflow")
        m_Condition = SMSUpdatedStatusCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments. Handlers distinguish it from the NotFound and Overflow types by
''' type, since it has neither property.
''' </summary>
<Serializable()> _
Public Class NoCurrentSMSUpdatedStatusException
    Inherits SMSUpdatedStatusException
    Public Sub New()
        MyBase.New("No Current SMSUpdatedStatus")
    End Sub
End Class

#End Region

#Region " SPaymentAdjustment "

''' <summary>
''' This is the SPaymentAdjustment family root. SPaymentInformationException is a separate sibling,
''' not a parent or child.
''' </summary>
<Serializable()> _
Public Class SPaymentAdjustmentException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SPaymentAdjustmentNotFoundException
    Inherits SPaymentAdjustmentException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback is applied on every read, so a handler need not test FailedCondition
            ' for empty before logging it.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SPaymentAdjustmentCondition As String)
        MyBase.New("SPaymentAdjustment Not Found")
        m_Condition = SPaymentAdjustmentCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's condition is reachable only through OverflowCondition. It does not appear
''' in the fixed message passed to the base.
''' </summary>
<Serializable()> _
Public Class SPaymentAdjustmentOverflowException
    Inherits SPaymentAdjustmentException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SPaymentAdjustmentCondition As String)
        MyBase.New("SPaymentAdjustment Overflow")
        m_Condition = SPaymentAdjustmentCondition
    End Sub
End Class

''' <summary>
''' The fixed text "No Current SPaymentAdjustment" is all this type carries.
''' </summary>
<Serializable()> _
Public Class NoCurrentSPaymentAdjustmentException
    Inherits SPaymentAdjustmentException
    Public Sub New()
        MyBase.New("No Current SPaymentAdjustment")
    End Sub
End Class

#End Region

#Region " SPaymentInformation "

''' <summary>
''' This is the SPaymentInformation family root. Code that catches payment exceptions generally must
''' catch both this root and SPaymentAdjustmentException.
''' </summary>
<Serializable()> _
Public Class SPaymentInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SPaymentInformationNotFoundException
    Inherits SPaymentInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "Mode = 'Card'" comes back unchanged, and "" comes back as "Condition
            ' not specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SPaymentInformationCondition As String)
        MyBase.New("SPaymentInformation Not Found")
        m_Condition = SPaymentInformationCondition
    End Sub
End Class

''' <summary>
''' The message is set before the condition, as VB requires the base call first. The condition is
''' therefore unavailable to DShopaidException's constructor.
''' </summary>
<Serializable()> _
Public Class SPaymentInformationOverflowException
    Inherits SPaymentInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SPaymentInformationCondition As String)
        MyBase.New("SPaymentInformation Overflow")
        m_Condition = SPaymentInformationCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless, so throwing it needs no information about the failing row.
''' </summary>
<Serializable()> _
Public Class NoCurrentSPaymentInformationException
    Inherits SPaymentInformationException
    Public Sub New()
        MyBase.New("No Current SPaymentInformation")
    End Sub
End Class

#End Region

#Region " SPendingCheque "

''' <summary>
''' The SPendingCheque region declares only this root and a NoCurrent type. Other SPendingCheque
''' errors go through this constructor's message.
''' </summary>
<Serializable()> _
Public Class SPendingChequeException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' This type derives from SPendingChequeException, so a Catch for that root takes it too.
''' </summary>
<Serializable()> _
Public Class NoCurrentSPendingChequeException
    Inherits SPendingChequeException
    Public Sub New()
        MyBase.New("No Current SPendingCheque")
    End Sub
End Class

#End Region

#Region " Strength "

''' <summary>
''' This is the Strength family root. It forwards its message to DShopaidException and adds no
''' state.
''' </summary>
<Serializable()> _
Public Class StrengthException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class StrengthNotFoundException
    Inherits StrengthException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "Value = 500" returns "Value = 500", while a Nothing condition returns
            ' the notice text.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal StrengthCondition As String)
        MyBase.New("Strength Not Found")
        m_Condition = StrengthCondition
    End Sub
End Class

''' <summary>
''' A handler with separate Catch blocks for this type and the NotFound type can list them in either
''' order, since neither derives from the other. Both must precede a Catch for StrengthException.
''' </summary>
<Serializable()> _
Public Class StrengthOverflowException
    Inherits StrengthException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal StrengthCondition As String)
        MyBase.New("Strength Overflow")
        m_Condition = StrengthCondition
    End Sub
End Class

''' <summary>
''' This type has no condition property, so code that logs FailedCondition or OverflowCondition must
''' skip it.
''' </summary>
<Serializable()> _
Public Class NoCurrentStrengthException
    Inherits StrengthException
    Public Sub New()
        MyBase.New("No Current Strength")
    End Sub
End Class

#End Region

#Region " StylistSkillSetServiceLink "

''' <summary>
''' This is the StylistSkillSetServiceLink family root, which forwards its message unchanged.
''' </summary>
<Serializable()> _
Public Class StylistSkillSetServiceLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class StylistSkillSetServiceLinkNotFoundException
    Inherits StylistSkillSetServiceLinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The comparison is exact, so a condition that is only whitespace is returned rather
            ' than replaced.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal StylistSkillSetServiceLinkCondition As String)
        MyBase.New("StylistSkillSetServiceLink Not Found")
        m_Condition = StylistSkillSetServiceLinkCondition
    End Sub
End Class

''' <summary>
''' The message "StylistSkillSetServiceLink Overflow" is fixed, and any detail belongs in the
''' condition argument.
''' </summary>
<Serializable()> _
Public Class StylistSkillSetServiceLinkOverflowException
    Inherits StylistSkillSetServiceLinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal StylistSkillSetServiceLinkCondition As String)
        MyBase.New("StylistSkillSetServiceLink Overflow")
        m_Condition = StylistSkillSetServiceLinkCondition
    End Sub
End Class

''' <summary>
''' This type is thrown with no arguments and caught by handlers for
''' StylistSkillSetServiceLinkException as well as its own type.
''' </summary>
<Serializable()> _
Public Class NoCurrentStylistSkillSetServiceLinkException
    Inherits StylistSkillSetServiceLinkException
    Public Sub New()
        MyBase.New("No Current StylistSkillSetServiceLink")
    End Sub
End Class

#End Region

#Region " SubClass "

''' <summary>
''' This is the SubClass family root. Its name is used as written, and its subclasses must call its
''' string constructor.
''' </summary>
<Serializable()> _
Public Class SubClassException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SubClassNotFoundException
    Inherits SubClassException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "Code = 'S1'" is returned as written, and "" or Nothing are returned as
            ' the fallback notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SubClassCondition As String)
        MyBase.New("SubClass Not Found")
        m_Condition = SubClassCondition
    End Sub
End Class

''' <summary>
''' This Overflow type keeps its own copy of the condition field, separate from the NotFound type's,
''' since the types share only their parent.
''' </summary>
<Serializable()> _
Public Class SubClassOverflowException
    Inherits SubClassException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SubClassCondition As String)
        MyBase.New("SubClass Overflow")
        m_Condition = SubClassCondition
    End Sub
End Class

''' <summary>
''' Every instance passes "No Current SubClass" to the base, and nothing else.
''' </summary>
<Serializable()> _
Public Class NoCurrentSubClassException
    Inherits SubClassException
    Public Sub New()
        MyBase.New("No Current SubClass")
    End Sub
End Class

#End Region

#Region " SupplierExcelMatch "

''' <summary>
''' This is the SupplierExcelMatch family root. SupplierProductMatchException is a sibling, not a
''' subtype, so the two are caught separately.
''' </summary>
<Serializable()> _
Public Class SupplierExcelMatchException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SupplierExcelMatchNotFoundException
    Inherits SupplierExcelMatchException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The notice replaces only an empty or Nothing value. Any other text, however short,
            ' is returned verbatim.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SupplierExcelMatchCondition As String)
        MyBase.New("SupplierExcelMatch Not Found")
        m_Condition = SupplierExcelMatchCondition
    End Sub
End Class

''' <summary>
''' This Overflow type reports its condition through OverflowCondition, not FailedCondition, so the
''' property read depends on the caught type.
''' </summary>
<Serializable()> _
Public Class SupplierExcelMatchOverflowException
    Inherits SupplierExcelMatchException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SupplierExcelMatchCondition As String)
        MyBase.New("SupplierExcelMatch Overflow")
        m_Condition = SupplierExcelMatchCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless. Its fixed message "No Current SupplierExcelMatch" is identical for
''' every instance.
''' </summary>
<Serializable()> _
Public Class NoCurrentSupplierExcelMatchException
    Inherits SupplierExcelMatchException
    Public Sub New()
        MyBase.New("No Current SupplierExcelMatch")
    End Sub
End Class

#End Region

#Region " SupplierOfferDetail "

''' <summary>
''' This is the SupplierOfferDetail family root. Catching it does not take SupplierOfferHeader
''' exceptions.
''' </summary>
<Serializable()> _
Public Class SupplierOfferDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SupplierOfferDetailNotFoundException
    Inherits SupplierOfferDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "LineNo = 7" returns "LineNo = 7", and "" returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SupplierOfferDetailCondition As String)
        MyBase.New("SupplierOfferDetail Not Found")
        m_Condition = SupplierOfferDetailCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's constructor passes "SupplierOfferDetail Overflow" to the base first, then
''' stores the condition.
''' </summary>
<Serializable()> _
Public Class SupplierOfferDetailOverflowException
    Inherits SupplierOfferDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SupplierOfferDetailCondition As String)
        MyBase.New("SupplierOfferDetail Overflow")
        m_Condition = SupplierOfferDetailCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and has no properties of its own.
''' </summary>
<Serializable()> _
Public Class NoCurrentSupplierOfferDetailException
    Inherits SupplierOfferDetailException
    Public Sub New()
        MyBase.New("No Current SupplierOfferDetail")
    End Sub
End Class

#End Region

#Region " SupplierOfferHeader "

''' <summary>
''' This is the SupplierOfferHeader family root. A handler for both offer families must catch both
''' roots, or DShopaidException.
''' </summary>
<Serializable()> _
Public Class SupplierOfferHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SupplierOfferHeaderNotFoundException
    Inherits SupplierOfferHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' FailedCondition is never empty, since the getter substitutes the notice when the
            ' field is "" or Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SupplierOfferHeaderCondition As String)
        MyBase.New("SupplierOfferHeader Not Found")
        m_Condition = SupplierOfferHeaderCondition
    End Sub
End Class

''' <summary>
''' The condition stored here is returned by OverflowCondition under the same fallback rule as the
''' NotFound type.
''' </summary>
<Serializable()> _
Public Class SupplierOfferHeaderOverflowException
    Inherits SupplierOfferHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SupplierOfferHeaderCondition As String)
        MyBase.New("SupplierOfferHeader Overflow")
        m_Condition = SupplierOfferHeaderCondition
    End Sub
End Class

''' <summary>
''' Thrown with no arguments and caught under SupplierOfferHeaderException.
''' </summary>
<Serializable()> _
Public Class NoCurrentSupplierOfferHeaderException
    Inherits SupplierOfferHeaderException
    Public Sub New()
        MyBase.New("No Current SupplierOfferHeader")
    End Sub
End Class

#End Region

#Region " SupplierProductMatch "

''' <summary>
''' This is the SupplierProductMatch family root. It forwards a message and holds nothing else.
''' </summary>
<Serializable()> _
Public Class SupplierProductMatchException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SupplierProductMatchNotFoundException
    Inherits SupplierProductMatchException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ProductId = 15" returns "ProductId = 15", and Nothing returns the
            ' fallback notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SupplierProductMatchCondition As String)
        MyBase.New("SupplierProductMatch Not Found")
        m_Condition = SupplierProductMatchCondition
    End Sub
End Class

''' <summary>
''' The fixed message text does not include the condition, so logging only the message loses the
''' condition.
''' </summary>
<Serializable()> _
Public Class SupplierProductMatchOverflowException
    Inherits SupplierProductMatchException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SupplierProductMatchCondition As String)
        MyBase.New("SupplierProductMatch Overflow")
        m_Condition = SupplierProductMatchCondition
    End Sub
End Class

''' <summary>
''' Every instance carries the same message, so repeated throws of this type are indistinguishable
''' by text.
''' </summary>
<Serializable()> _
Public Class NoCurrentSupplierProductMatchException
    Inherits SupplierProductMatchException
    Public Sub New()
        MyBase.New("No Current SupplierProductMatch")
    End Sub
End Class

#End Region

#Region " SyncErrorLog "

''' <summary>
''' This is the SyncErrorLog family root, forwarding its message to DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class SyncErrorLogException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class SyncErrorLogNotFoundException
    Inherits SyncErrorLogException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The getter does no trimming, so a condition of " " stays " " rather than becoming
            ' the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SyncErrorLogCondition As String)
        MyBase.New("SyncErrorLog Not Found")
        m_Condition = SyncErrorLogCondition
    End Sub
End Class

''' <summary>
''' This Overflow type derives from SyncErrorLogException, so a root Catch takes it, but reading its
''' condition then needs a cast.
''' </summary>
<Serializable()> _
Public Class SyncErrorLogOverflowException
    Inherits SyncErrorLogException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal SyncErrorLogCondition As String)
        MyBase.New("SyncErrorLog Overflow")
        m_Condition = SyncErrorLogCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless. Its message is fixed as "No Current SyncErrorLog".
''' </summary>
<Serializable()> _
Public Class NoCurrentSyncErrorLogException
    Inherits SyncErrorLogException
    Public Sub New()
        MyBase.New("No Current SyncErrorLog")
    End Sub
End Class

#End Region

#Region " TableMaster "

''' <summary>
''' This is the TableMaster family root. WaiterTableLinkException is unrelated to it apart from
''' their common DShopaidException parent.
''' </summary>
<Serializable()> _
Public Class TableMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TableMasterNotFoundException
    Inherits TableMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "TableNo = 9" returns "TableNo = 9", and "" returns "Condition not
            ' specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TableMasterCondition As String)
        MyBase.New("TableMaster Not Found")
        m_Condition = TableMasterCondition
    End Sub
End Class

''' <summary>
''' The message "TableMaster Overflow" is fixed; only the condition argument varies per throw.
''' </summary>
<Serializable()> _
Public Class TableMasterOverflowException
    Inherits TableMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TableMasterCondition As String)
        MyBase.New("TableMaster Overflow")
        m_Condition = TableMasterCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and is caught by TableMasterException handlers too.
''' </summary>
<Serializable()> _
Public Class NoCurrentTableMasterException
    Inherits TableMasterException
    Public Sub New()
        MyBase.New("No Current TableMaster")
    End Sub
End Class

#End Region

#Region " TaxInputBreakup "

''' <summary>
''' In this region only the Overflow type is declared. It derives from TaxInputBreakupException, so
''' a Catch for that type takes it.
''' </summary>
<Serializable()> _
Public Class TaxInputBreakupOverflowException
    Inherits TaxInputBreakupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            ' A blank or Nothing condition returns the fallback notice, and any other string
            ' returns as passed.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TaxInputBreakupCondition As String)
        ' VB's rule that the base call comes first fixes the order: the message goes to
        ' TaxInputBreakupException before the condition is stored.
        MyBase.New("TaxInputBreakup Overflow")
        m_Condition = TaxInputBreakupCondition
    End Sub
End Class

#End Region

#Region " TempPODetail "

''' <summary>
''' This is the TempPODetail family root. It is a sibling of TempPOHeaderException and of the
''' TempPoSplit roots, not a parent of them.
''' </summary>
<Serializable()> _
Public Class TempPODetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempPODetailNotFoundException
    Inherits TempPODetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "Row = 1" returns "Row = 1", and "" returns the notice text.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempPODetailCondition As String)
        MyBase.New("TempPODetail Not Found")
        m_Condition = TempPODetailCondition
    End Sub
End Class

''' <summary>
''' This Overflow type reports the condition under OverflowCondition. Its fixed message is
''' "TempPODetail Overflow".
''' </summary>
<Serializable()> _
Public Class TempPODetailOverflowException
    Inherits TempPODetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempPODetailCondition As String)
        MyBase.New("TempPODetail Overflow")
        m_Condition = TempPODetailCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless and carries only the fixed "No Current TempPODetail" text.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempPODetailException
    Inherits TempPODetailException
    Public Sub New()
        MyBase.New("No Current TempPODetail")
    End Sub
End Class

#End Region

#Region " TempPOHeader "

''' <summary>
''' This is the TempPOHeader family root, separate from TempPODetailException, so each is caught on
''' its own.
''' </summary>
<Serializable()> _
Public Class TempPOHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempPOHeaderNotFoundException
    Inherits TempPOHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback is computed when the property is read; the stored field keeps whatever
            ' the thrower passed.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempPOHeaderCondition As String)
        MyBase.New("TempPOHeader Not Found")
        m_Condition = TempPOHeaderCondition
    End Sub
End Class

''' <summary>
''' This Overflow type and the NotFound type share only TempPOHeaderException as a parent.
''' </summary>
<Serializable()> _
Public Class TempPOHeaderOverflowException
    Inherits TempPOHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempPOHeaderCondition As String)
        MyBase.New("TempPOHeader Overflow")
        m_Condition = TempPOHeaderCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and adds no members beyond its constructor.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempPOHeaderException
    Inherits TempPOHeaderException
    Public Sub New()
        MyBase.New("No Current TempPOHeader")
    End Sub
End Class

#End Region

#Region " TempPoSplitDetail "

''' <summary>
''' This is the TempPoSplitDetail family root. Its name differs in case from TempPODetail, so the
''' two names must be spelled exactly.
''' </summary>
<Serializable()> _
Public Class TempPoSplitDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempPoSplitDetailNotFoundException
    Inherits TempPoSplitDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "SplitNo = 2" returns "SplitNo = 2", while Nothing returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempPoSplitDetailCondition As String)
        MyBase.New("TempPoSplitDetail Not Found")
        m_Condition = TempPoSplitDetailCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is fixed. The overflowing detail is carried only in the condition.
''' </summary>
<Serializable()> _
Public Class TempPoSplitDetailOverflowException
    Inherits TempPoSplitDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempPoSplitDetailCondition As String)
        MyBase.New("TempPoSplitDetail Overflow")
        m_Condition = TempPoSplitDetailCondition
    End Sub
End Class

''' <summary>
''' Thrown with no arguments and caught by TempPoSplitDetailException handlers as well.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempPoSplitDetailException
    Inherits TempPoSplitDetailException
    Public Sub New()
        MyBase.New("No Current TempPoSplitDetail")
    End Sub
End Class

#End Region

#Region " TempPoSplitHeader "

''' <summary>
''' This is the TempPoSplitHeader family root, forwarding its message unchanged to
''' DShopaidException.
''' </summary>
<Serializable()> _
Public Class TempPoSplitHeaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempPoSplitHeaderNotFoundException
    Inherits TempPoSplitHeaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The comparison is exact: only "" or Nothing trigger the fallback notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempPoSplitHeaderCondition As String)
        MyBase.New("TempPoSplitHeader Not Found")
        m_Condition = TempPoSplitHeaderCondition
    End Sub
End Class

''' <summary>
''' The constructor passes "TempPoSplitHeader Overflow" to the base, then keeps the condition for
''' OverflowCondition.
''' </summary>
<Serializable()> _
Public Class TempPoSplitHeaderOverflowException
    Inherits TempPoSplitHeaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempPoSplitHeaderCondition As String)
        MyBase.New("TempPoSplitHeader Overflow")
        m_Condition = TempPoSplitHeaderCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless, with the fixed message "No Current TempPoSplitHeader".
''' </summary>
<Serializable()> _
Public Class NoCurrentTempPoSplitHeaderException
    Inherits TempPoSplitHeaderException
    Public Sub New()
        MyBase.New("No Current TempPoSplitHeader")
    End Sub
End Class

#End Region

#Region " TempSaveBillPaymentsforSale "

''' <summary>
''' This is the TempSaveBillPaymentsforSale family root. Its exceptions are caught apart from the
''' TempSaveHeaderforSales and TempSaveDetailforSales families.
''' </summary>
<Serializable()> _
Public Class TempSaveBillPaymentsforSaleException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempSaveBillPaymentsforSaleNotFoundException
    Inherits TempSaveBillPaymentsforSaleException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "BillNo = 101" comes back unchanged, and "" comes back as the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveBillPaymentsforSaleCondition As String)
        MyBase.New("TempSaveBillPaymentsforSale Not Found")
        m_Condition = TempSaveBillPaymentsforSaleCondition
    End Sub
End Class

''' <summary>
''' This Overflow type keeps its condition in its own field, and a handler reads it through
''' OverflowCondition.
''' </summary>
<Serializable()> _
Public Class TempSaveBillPaymentsforSaleOverflowException
    Inherits TempSaveBillPaymentsforSaleException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveBillPaymentsforSaleCondition As String)
        MyBase.New("TempSaveBillPaymentsforSale Overflow")
        m_Condition = TempSaveBillPaymentsforSaleCondition
    End Sub
End Class

''' <summary>
''' This type carries no condition, only the fixed message text.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempSaveBillPaymentsforSaleException
    Inherits TempSaveBillPaymentsforSaleException
    Public Sub New()
        MyBase.New("No Current TempSaveBillPaymentsforSale")
    End Sub
End Class

#End Region

#Region " TempSavedetail4Indent "

''' <summary>
''' This is the TempSavedetail4Indent family root. Its lower-case "detail" is part of the type name
''' and must be kept in Inherits clauses.
''' </summary>
<Serializable()> _
Public Class TempSavedetail4IndentException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempSavedetail4IndentNotFoundException
    Inherits TempSavedetail4IndentException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Reading the property twice gives the same answer, since the field is set only once
            ' in the constructor.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSavedetail4IndentCondition As String)
        MyBase.New("TempSavedetail4Indent Not Found")
        m_Condition = TempSavedetail4IndentCondition
    End Sub
End Class

''' <summary>
''' The message "TempSavedetail4Indent Overflow" is fixed, and the condition holds any detail.
''' </summary>
<Serializable()> _
Public Class TempSavedetail4IndentOverflowException
    Inherits TempSavedetail4IndentException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSavedetail4IndentCondition As String)
        MyBase.New("TempSavedetail4Indent Overflow")
        m_Condition = TempSavedetail4IndentCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless and caught under TempSavedetail4IndentException.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempSavedetail4IndentException
    Inherits TempSavedetail4IndentException
    Public Sub New()
        MyBase.New("No Current TempSavedetail4Indent")
    End Sub
End Class

#End Region

#Region " TempSaveDetailForPurchase "

''' <summary>
''' This is the TempSaveDetailForPurchase family root, separate from
''' TempSaveHeaderForPurchaseException.
''' </summary>
<Serializable()> _
Public Class TempSaveDetailForPurchaseException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempSaveDetailForPurchaseNotFoundException
    Inherits TempSaveDetailForPurchaseException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "ItemNo = 4" returns "ItemNo = 4", and Nothing returns "Condition not
            ' specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveDetailForPurchaseCondition As String)
        MyBase.New("TempSaveDetailForPurchase Not Found")
        m_Condition = TempSaveDetailForPurchaseCondition
    End Sub
End Class

''' <summary>
''' This Overflow type derives from the family root, so a root Catch takes it, but OverflowCondition
''' is only visible after a cast.
''' </summary>
<Serializable()> _
Public Class TempSaveDetailForPurchaseOverflowException
    Inherits TempSaveDetailForPurchaseException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveDetailForPurchaseCondition As String)
        MyBase.New("TempSaveDetailForPurchase Overflow")
        m_Condition = TempSaveDetailForPurchaseCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments. "No Current TempSaveDetailForPurchase" is its whole message.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempSaveDetailForPurchaseException
    Inherits TempSaveDetailForPurchaseException
    Public Sub New()
        MyBase.New("No Current TempSaveDetailForPurchase")
    End Sub
End Class

#End Region

#Region " TempSaveDetailforSales "

''' <summary>
''' This is the TempSaveDetailforSales family root. Its name differs in case from
''' TempSaveDetailForPurchase ("for" against "For"), and both must be written exactly.
''' </summary>
<Serializable()> _
Public Class TempSaveDetailforSalesException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempSaveDetailforSalesNotFoundException
    Inherits TempSaveDetailforSalesException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' An empty condition is replaced by the notice, and any other value, including a
            ' single space, is returned as is.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveDetailforSalesCondition As String)
        MyBase.New("TempSaveDetailforSales Not Found")
        m_Condition = TempSaveDetailforSalesCondition
    End Sub
End Class

''' <summary>
''' The constructor sets the fixed message before it stores the condition, in the order VB requires.
''' </summary>
<Serializable()> _
Public Class TempSaveDetailforSalesOverflowException
    Inherits TempSaveDetailforSalesException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveDetailforSalesCondition As String)
        MyBase.New("TempSaveDetailforSales Overflow")
        m_Condition = TempSaveDetailforSalesCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless and has no condition property.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempSaveDetailforSalesException
    Inherits TempSaveDetailforSalesException
    Public Sub New()
        MyBase.New("No Current TempSaveDetailforSales")
    End Sub
End Class

#End Region

#Region " TempsaveHeader4Indent "

''' <summary>
''' This is the TempsaveHeader4Indent family root. Its lower-case "save" differs from
''' TempSavedetail4Indent, so each name must be copied exactly.
''' </summary>
<Serializable()> _
Public Class TempsaveHeader4IndentException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempsaveHeader4IndentNotFoundException
    Inherits TempsaveHeader4IndentException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "IndentNo = 30" returns "IndentNo = 30", and "" returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempsaveHeader4IndentCondition As String)
        MyBase.New("TempsaveHeader4Indent Not Found")
        m_Condition = TempsaveHeader4IndentCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's fixed message is "TempsaveHeader4Indent Overflow", and its condition is
''' read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class TempsaveHeader4IndentOverflowException
    Inherits TempsaveHeader4IndentException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempsaveHeader4IndentCondition As String)
        MyBase.New("TempsaveHeader4Indent Overflow")
        m_Condition = TempsaveHeader4IndentCondition
    End Sub
End Class

''' <summary>
''' This type is thrown with no arguments and caught under TempsaveHeader4IndentException.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempsaveHeader4IndentException
    Inherits TempsaveHeader4IndentException
    Public Sub New()
        MyBase.New("No Current TempsaveHeader4Indent")
    End Sub
End Class

#End Region

#Region " TempSaveHeaderForPurchase "

''' <summary>
''' This is the TempSaveHeaderForPurchase family root, a sibling of the detail root for purchases.
''' </summary>
<Serializable()> _
Public Class TempSaveHeaderForPurchaseException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempSaveHeaderForPurchaseNotFoundException
    Inherits TempSaveHeaderForPurchaseException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The notice appears only for "" or Nothing. Every other stored string is returned
            ' unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveHeaderForPurchaseCondition As String)
        MyBase.New("TempSaveHeaderForPurchase Not Found")
        m_Condition = TempSaveHeaderForPurchaseCondition
    End Sub
End Class

''' <summary>
''' This Overflow type holds its condition privately, reachable only through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class TempSaveHeaderForPurchaseOverflowException
    Inherits TempSaveHeaderForPurchaseException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveHeaderForPurchaseCondition As String)
        MyBase.New("TempSaveHeaderForPurchase Overflow")
        m_Condition = TempSaveHeaderForPurchaseCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless, and every instance has the same message.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempSaveHeaderForPurchaseException
    Inherits TempSaveHeaderForPurchaseException
    Public Sub New()
        MyBase.New("No Current TempSaveHeaderForPurchase")
    End Sub
End Class

#End Region

#Region " TempSaveHeaderforSales "

''' <summary>
''' This is the TempSaveHeaderforSales family root. Catching it does not take TempSaveDetailforSales
''' exceptions.
''' </summary>
<Serializable()> _
Public Class TempSaveHeaderforSalesException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempSaveHeaderforSalesNotFoundException
    Inherits TempSaveHeaderforSalesException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "InvoiceNo = 55" returns "InvoiceNo = 55", and Nothing returns the
            ' notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveHeaderforSalesCondition As String)
        MyBase.New("TempSaveHeaderforSales Not Found")
        m_Condition = TempSaveHeaderforSalesCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is fixed, and the varying detail is carried in the condition.
''' </summary>
<Serializable()> _
Public Class TempSaveHeaderforSalesOverflowException
    Inherits TempSaveHeaderforSalesException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSaveHeaderforSalesCondition As String)
        MyBase.New("TempSaveHeaderforSales Overflow")
        m_Condition = TempSaveHeaderforSalesCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and adds nothing to its parent.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempSaveHeaderforSalesException
    Inherits TempSaveHeaderforSalesException
    Public Sub New()
        MyBase.New("No Current TempSaveHeaderforSales")
    End Sub
End Class

#End Region

#Region " TempSavePurchaseCreditDebitInfo "

''' <summary>
''' This is the TempSavePurchaseCreditDebitInfo family root, forwarding its message to
''' DShopaidException.
''' </summary>
<Serializable()> _
Public Class TempSavePurchaseCreditDebitInfoException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TempSavePurchaseCreditDebitInfoNotFoundException
    Inherits TempSavePurchaseCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The getter's test is exact, so only an empty or Nothing condition is swapped for the
            ' notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSavePurchaseCreditDebitInfoCondition As String)
        MyBase.New("TempSavePurchaseCreditDebitInfo Not Found")
        m_Condition = TempSavePurchaseCreditDebitInfoCondition
    End Sub
End Class

''' <summary>
''' The constructor passes "TempSavePurchaseCreditDebitInfo Overflow" first, then stores the
''' condition.
''' </summary>
<Serializable()> _
Public Class TempSavePurchaseCreditDebitInfoOverflowException
    Inherits TempSavePurchaseCreditDebitInfoException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TempSavePurchaseCreditDebitInfoCondition As String)
        MyBase.New("TempSavePurchaseCreditDebitInfo Overflow")
        m_Condition = TempSavePurchaseCreditDebitInfoCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless. Its fixed message names the family in full.
''' </summary>
<Serializable()> _
Public Class NoCurrentTempSavePurchaseCreditDebitInfoException
    Inherits TempSavePurchaseCreditDebitInfoException
    Public Sub New()
        MyBase.New("No Current TempSavePurchaseCreditDebitInfo")
    End Sub
End Class

#End Region

#Region " TenderDetail "

''' <summary>
''' This is the TenderDetail family root. It is separate from TenderheaderException, whose name uses
''' a lower-case "header".
''' </summary>
<Serializable()> _
Public Class TenderDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TenderDetailNotFoundException
    Inherits TenderDetailException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "TenderNo = 6" returns "TenderNo = 6", and "" returns the notice text.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TenderDetailCondition As String)
        MyBase.New("TenderDetail Not Found")
        m_Condition = TenderDetailCondition
    End Sub
End Class

''' <summary>
''' This Overflow type shares only TenderDetailException with the NotFound type, so each needs its
''' own Catch to read its condition.
''' </summary>
<Serializable()> _
Public Class TenderDetailOverflowException
    Inherits TenderDetailException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TenderDetailCondition As String)
        MyBase.New("TenderDetail Overflow")
        m_Condition = TenderDetailCondition
    End Sub
End Class

''' <summary>
''' This type is thrown with no arguments and caught under TenderDetailException as well.
''' </summary>
<Serializable()> _
Public Class NoCurrentTenderDetailException
    Inherits TenderDetailException
    Public Sub New()
        MyBase.New("No Current TenderDetail")
    End Sub
End Class

#End Region

#Region " Tenderheader "

''' <summary>
''' This is the Tenderheader family root. The lower-case "h" is part of the type name used by its
''' subclasses.
''' </summary>
<Serializable()> _
Public Class TenderheaderException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TenderheaderNotFoundException
    Inherits TenderheaderException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Reading FailedCondition never gives an empty result, because blanks and Nothing
            ' become the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TenderheaderCondition As String)
        MyBase.New("Tenderheader Not Found")
        m_Condition = TenderheaderCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is "Tenderheader Overflow", and its condition is returned through
''' OverflowCondition.
''' </summary>
<Serializable()> _
Public Class TenderheaderOverflowException
    Inherits TenderheaderException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TenderheaderCondition As String)
        MyBase.New("Tenderheader Overflow")
        m_Condition = TenderheaderCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless and carries only its fixed text.
''' </summary>
<Serializable()> _
Public Class NoCurrentTenderheaderException
    Inherits TenderheaderException
    Public Sub New()
        MyBase.New("No Current Tenderheader")
    End Sub
End Class

#End Region

#Region " Terminal "

''' <summary>
''' This is the Terminal family root, with NotFound, Overflow and NoCurrent types beneath it.
''' </summary>
<Serializable()> _
Public Class TerminalException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TerminalNotFoundException
    Inherits TerminalException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "TerminalId = 2" returns "TerminalId = 2", while "" returns "Condition
            ' not specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TerminalCondition As String)
        MyBase.New("Terminal Not Found")
        m_Condition = TerminalCondition
    End Sub
End Class

''' <summary>
''' The fixed message leaves out the condition, so handlers must read OverflowCondition to see it.
''' </summary>
<Serializable()> _
Public Class TerminalOverflowException
    Inherits TerminalException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TerminalCondition As String)
        MyBase.New("Terminal Overflow")
        m_Condition = TerminalCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments. Every instance passes "No Current Terminal" to the base.
''' </summary>
<Serializable()> _
Public Class NoCurrentTerminalException
    Inherits TerminalException
    Public Sub New()
        MyBase.New("No Current Terminal")
    End Sub
End Class

#End Region

#Region " ThemeMaster "

''' <summary>
''' This is the ThemeMaster family root. ThemeSetting4Control and ThemeSetting4Form have their own
''' roots, so they are not caught by this one.
''' </summary>
<Serializable()> _
Public Class ThemeMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class ThemeMasterNotFoundException
    Inherits ThemeMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The fallback is applied at read time, so the stored field may still be "" or
            ' Nothing.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ThemeMasterCondition As String)
        MyBase.New("ThemeMaster Not Found")
        m_Condition = ThemeMasterCondition
    End Sub
End Class

''' <summary>
''' This Overflow type keeps the condition in its own private field, separate from the NotFound
''' type's.
''' </summary>
<Serializable()> _
Public Class ThemeMasterOverflowException
    Inherits ThemeMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ThemeMasterCondition As String)
        MyBase.New("ThemeMaster Overflow")
        m_Condition = ThemeMasterCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless and caught under ThemeMasterException handlers.
''' </summary>
<Serializable()> _
Public Class NoCurrentThemeMasterException
    Inherits ThemeMasterException
    Public Sub New()
        MyBase.New("No Current ThemeMaster")
    End Sub
End Class

#End Region

#Region " ThemeSetting4Control "

''' <summary>
''' This is the ThemeSetting4Control family root. It is a sibling of ThemeSetting4FormException, so
''' each is caught separately.
''' </summary>
<Serializable()> _
Public Class ThemeSetting4ControlException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class ThemeSetting4ControlNotFoundException
    Inherits ThemeSetting4ControlException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "ControlName = 'btnSave'" returns unchanged, and Nothing returns the
            ' notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ThemeSetting4ControlCondition As String)
        MyBase.New("ThemeSetting4Control Not Found")
        m_Condition = ThemeSetting4ControlCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is fixed as "ThemeSetting4Control Overflow".
''' </summary>
<Serializable()> _
Public Class ThemeSetting4ControlOverflowException
    Inherits ThemeSetting4ControlException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ThemeSetting4ControlCondition As String)
        MyBase.New("ThemeSetting4Control Overflow")
        m_Condition = ThemeSetting4ControlCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and carries only the fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentThemeSetting4ControlException
    Inherits ThemeSetting4ControlException
    Public Sub New()
        MyBase.New("No Current ThemeSetting4Control")
    End Sub
End Class

#End Region

#Region " ThemeSetting4Form "

''' <summary>
''' This is the ThemeSetting4Form family root, forwarding its message unchanged.
''' </summary>
<Serializable()> _
Public Class ThemeSetting4FormException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class ThemeSetting4FormNotFoundException
    Inherits ThemeSetting4FormException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' A condition containing only spaces is not empty, so it is returned rather than
            ' replaced.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ThemeSetting4FormCondition As String)
        MyBase.New("ThemeSetting4Form Not Found")
        m_Condition = ThemeSetting4FormCondition
    End Sub
End Class

''' <summary>
''' The constructor order is fixed by VB: the base message first, then the stored condition.
''' </summary>
<Serializable()> _
Public Class ThemeSetting4FormOverflowException
    Inherits ThemeSetting4FormException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ThemeSetting4FormCondition As String)
        MyBase.New("ThemeSetting4Form Overflow")
        m_Condition = ThemeSetting4FormCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless and caught under ThemeSetting4FormException.
''' </summary>
<Serializable()> _
Public Class NoCurrentThemeSetting4FormException
    Inherits ThemeSetting4FormException
    Public Sub New()
        MyBase.New("No Current ThemeSetting4Form")
    End Sub
End Class

#End Region

#Region " TierMaster "

''' <summary>
''' This is the TierMaster family root. This region declares no NoCurrent type, only the NotFound
''' and Overflow types.
''' </summary>
<Serializable()> _
Public Class TierMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TierMasterNotFoundException
    Inherits TierMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "Tier = 3" returns "Tier = 3", and "" returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TierMasterCondition As String)
        MyBase.New("TierMaster Not Found")
        m_Condition = TierMasterCondition
    End Sub
End Class

''' <summary>
''' This Overflow type reports its detail through OverflowCondition, under the same fallback rule as
''' FailedCondition.
''' </summary>
<Serializable()> _
Public Class TierMasterOverflowException
    Inherits TierMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TierMasterCondition As String)
        MyBase.New("TierMaster Overflow")
        m_Condition = TierMasterCondition
    End Sub
End Class

#End Region

#Region " TierProductLink "

''' <summary>
''' This is the TierProductLink family root, separate from TierMasterException, so neither Catch
''' takes the other's exceptions.
''' </summary>
<Serializable()> _
Public Class TierProductLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TierProductLinkNotFoundException
    Inherits TierProductLinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Only "" or Nothing produce the fallback notice; any other string is returned
            ' verbatim.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TierProductLinkCondition As String)
        MyBase.New("TierProductLink Not Found")
        m_Condition = TierProductLinkCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is fixed, and its condition is held privately.
''' </summary>
<Serializable()> _
Public Class TierProductLinkOverflowException
    Inherits TierProductLinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TierProductLinkCondition As String)
        MyBase.New("TierProductLink Overflow")
        m_Condition = TierProductLinkCondition
    End Sub
End Class

#End Region

#Region " TillInformation "

''' <summary>
''' This is the TillInformation family root, forwarding its message to DShopaidException.
''' </summary>
<Serializable()> _
Public Class TillInformationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TillInformationNotFoundException
    Inherits TillInformationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "TillNo = 1" comes back as "TillNo = 1", and Nothing comes back as the
            ' notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TillInformationCondition As String)
        MyBase.New("TillInformation Not Found")
        m_Condition = TillInformationCondition
    End Sub
End Class

''' <summary>
''' This Overflow type shares only its parent with the NotFound type, so a specific Catch for each
''' is needed to read its property.
''' </summary>
<Serializable()> _
Public Class TillInformationOverflowException
    Inherits TillInformationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TillInformationCondition As String)
        MyBase.New("TillInformation Overflow")
        m_Condition = TillInformationCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless, with the fixed message "No Current TillInformation".
''' </summary>
<Serializable()> _
Public Class NoCurrentTillInformationException
    Inherits TillInformationException
    Public Sub New()
        MyBase.New("No Current TillInformation")
    End Sub
End Class

#End Region

#Region " ToonLabel "

''' <summary>
''' This is the ToonLabel family root. Its name is used as written by the three types below.
''' </summary>
<Serializable()> _
Public Class ToonLabelException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class ToonLabelNotFoundException
    Inherits ToonLabelException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The getter returns the notice only for an empty or Nothing condition.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ToonLabelCondition As String)
        MyBase.New("ToonLabel Not Found")
        m_Condition = ToonLabelCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is "ToonLabel Overflow", and any further detail travels in the
''' condition.
''' </summary>
<Serializable()> _
Public Class ToonLabelOverflowException
    Inherits ToonLabelException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal ToonLabelCondition As String)
        MyBase.New("ToonLabel Overflow")
        m_Condition = ToonLabelCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and is caught under ToonLabelException too.
''' </summary>
<Serializable()> _
Public Class NoCurrentToonLabelException
    Inherits ToonLabelException
    Public Sub New()
        MyBase.New("No Current ToonLabel")
    End Sub
End Class

#End Region

#Region " TransactionMaster "

''' <summary>
''' This is the TransactionMaster family root. It is unrelated to TransferTransException and
''' TTransException apart from DShopaidException.
''' </summary>
<Serializable()> _
Public Class TransactionMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TransactionMasterNotFoundException
    Inherits TransactionMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "TransId = 88" returns "TransId = 88", while "" returns the fallback
            ' notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TransactionMasterCondition As String)
        MyBase.New("TransactionMaster Not Found")
        m_Condition = TransactionMasterCondition
    End Sub
End Class

''' <summary>
''' This Overflow type keeps its condition for OverflowCondition. Its fixed message does not include
''' it.
''' </summary>
<Serializable()> _
Public Class TransactionMasterOverflowException
    Inherits TransactionMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TransactionMasterCondition As String)
        MyBase.New("TransactionMaster Overflow")
        m_Condition = TransactionMasterCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless, and its message never varies.
''' </summary>
<Serializable()> _
Public Class NoCurrentTransactionMasterException
    Inherits TransactionMasterException
    Public Sub New()
        MyBase.New("No Current TransactionMaster")
    End Sub
End Class

#End Region

#Region " TransferTrans "

''' <summary>
''' This is the TransferTrans family root. A Contains("Trans") test on messages would also match the
''' TTrans and TransactionMaster texts, so test the type instead.
''' </summary>
<Serializable()> _
Public Class TransferTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TransferTransNotFoundException
    Inherits TransferTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The comparison treats Nothing as "", so both give the notice. Other values pass
            ' through.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TransferTransCondition As String)
        MyBase.New("TransferTrans Not Found")
        m_Condition = TransferTransCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is "TransferTrans Overflow", and the detail is carried in the
''' condition.
''' </summary>
<Serializable()> _
Public Class TransferTransOverflowException
    Inherits TransferTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TransferTransCondition As String)
        MyBase.New("TransferTrans Overflow")
        m_Condition = TransferTransCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and is caught by TransferTransException handlers as well.
''' </summary>
<Serializable()> _
Public Class NoCurrentTransferTransException
    Inherits TransferTransException
    Public Sub New()
        MyBase.New("No Current TransferTrans")
    End Sub
End Class

#End Region

#Region " Transport "

''' <summary>
''' This is the Transport family root. TransportDetailsException does not derive from it, so
''' catching this root does not take TransportDetails exceptions.
''' </summary>
<Serializable()> _
Public Class TransportException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TransportNotFoundException
    Inherits TransportException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "Code = 'T5'" returns unchanged, and "" returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TransportCondition As String)
        ' The message "Transport Not Found" is also a prefix-like part of "TransportDetails Not
        ' Found" only in its first word, so text checks must compare the whole string.
        MyBase.New("Transport Not Found")
        m_Condition = TransportCondition
    End Sub
End Class

''' <summary>
''' This Overflow type stores the condition separately from the NotFound type, and a handler reads
''' it through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class TransportOverflowException
    Inherits TransportException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TransportCondition As String)
        MyBase.New("Transport Overflow")
        m_Condition = TransportCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless, with the fixed "No Current Transport" message.
''' </summary>
<Serializable()> _
Public Class NoCurrentTransportException
    Inherits TransportException
    Public Sub New()
        MyBase.New("No Current Transport")
    End Sub
End Class

#End Region

#Region " TransportDetails "

''' <summary>
''' This is the TransportDetails family root, a sibling of TransportException under
''' DShopaidException.
''' </summary>
<Serializable()> _
Public Class TransportDetailsException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TransportDetailsNotFoundException
    Inherits TransportDetailsException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Only an empty or Nothing condition is replaced by the notice. The rest is returned
            ' exactly.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TransportDetailsCondition As String)
        MyBase.New("TransportDetails Not Found")
        m_Condition = TransportDetailsCondition
    End Sub
End Class

''' <summary>
''' The constructor passes the fixed message first, as VB requires, then stores the condition.
''' </summary>
<Serializable()> _
Public Class TransportDetailsOverflowException
    Inherits TransportDetailsException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TransportDetailsCondition As String)
        MyBase.New("TransportDetails Overflow")
        m_Condition = TransportDetailsCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and has no condition property.
''' </summary>
<Serializable()> _
Public Class NoCurrentTransportDetailsException
    Inherits TransportDetailsException
    Public Sub New()
        MyBase.New("No Current TransportDetails")
    End Sub
End Class

#End Region

#Region " TTrans "

''' <summary>
''' This is the root for the TTrans types, separate from the TransferTrans and TransactionMaster
''' roots.
''' </summary>
<Serializable()> _
Public Class TTransException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class TTransNotFoundException
    Inherits TTransException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "Id = 40" returns "Id = 40", while Nothing returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TTransCondition As String)
        MyBase.New("TTrans Not Found")
        m_Condition = TTransCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is fixed as "TTrans Overflow", and the condition carries any
''' detail.
''' </summary>
<Serializable()> _
Public Class TTransOverflowException
    Inherits TTransException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal TTransCondition As String)
        MyBase.New("TTrans Overflow")
        m_Condition = TTransCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless and is caught under TTransException as well.
''' </summary>
<Serializable()> _
Public Class NoCurrentTTransException
    Inherits TTransException
    Public Sub New()
        MyBase.New("No Current TTrans")
    End Sub
End Class

#End Region

#Region " UnitDescription "

''' <summary>
''' This is the UnitDescription family root. UOMException is a separate sibling, not related through
''' inheritance.
''' </summary>
<Serializable()> _
Public Class UnitDescriptionException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class UnitDescriptionNotFoundException
    Inherits UnitDescriptionException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The notice stands in only for "" or Nothing, so a whitespace condition is returned
            ' as whitespace.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UnitDescriptionCondition As String)
        MyBase.New("UnitDescription Not Found")
        m_Condition = UnitDescriptionCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's condition is reachable only through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class UnitDescriptionOverflowException
    Inherits UnitDescriptionException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UnitDescriptionCondition As String)
        MyBase.New("UnitDescription Overflow")
        m_Condition = UnitDescriptionCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments. Its fixed message is "No Current UnitDescription".
''' </summary>
<Serializable()> _
Public Class NoCurrentUnitDescriptionException
    Inherits UnitDescriptionException
    Public Sub New()
        MyBase.New("No Current UnitDescription")
    End Sub
End Class

#End Region

#Region " UOM "

''' <summary>
''' This is the root for the UOM types, forwarding its message unchanged.
''' </summary>
<Serializable()> _
Public Class UOMException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class UOMNotFoundException
    Inherits UOMException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "Code = 'KG'" comes back unchanged, and "" comes back as the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UOMCondition As String)
        MyBase.New("UOM Not Found")
        m_Condition = UOMCondition
    End Sub
End Class

''' <summary>
''' This Overflow type and the NotFound type both derive from UOMException, so a Catch for that root
''' takes both.
''' </summary>
<Serializable()> _
Public Class UOMOverflowException
    Inherits UOMException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UOMCondition As String)
        MyBase.New("UOM Overflow")
        m_Condition = UOMCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless, and every instance has the same text.
''' </summary>
<Serializable()> _
Public Class NoCurrentUOMException
    Inherits UOMException
    Public Sub New()
        MyBase.New("No Current UOM")
    End Sub
End Class

#End Region

#Region " User "

''' <summary>
''' This is the User family root. UserAuthentication, UserGroup and UserinoutStatus have their own
''' roots, so catching UserException does not take them.
''' </summary>
<Serializable()> _
Public Class UserException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class UserNotFoundException
    Inherits UserException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "UserId = 12" returns "UserId = 12", and "" returns "Condition not
            ' specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UserCondition As String)
        ' A Contains("User") test on messages would also match the UserAuthentication, UserGroup
        ' and UserinoutStatus texts, so handlers should test the type.
        MyBase.New("User Not Found")
        m_Condition = UserCondition
    End Sub
End Class

''' <summary>
''' This Overflow type keeps its condition privately and returns it through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class UserOverflowException
    Inherits UserException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UserCondition As String)
        MyBase.New("User Overflow")
        m_Condition = UserCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and carries only "No Current User".
''' </summary>
<Serializable()> _
Public Class NoCurrentUserException
    Inherits UserException
    Public Sub New()
        MyBase.New("No Current User")
    End Sub
End Class

#End Region

#Region " UserAuthentication "

''' <summary>
''' This is the UserAuthentication family root, a sibling of UserException rather than a subtype of
''' it.
''' </summary>
<Serializable()> _
Public Class UserAuthenticationException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class UserAuthenticationNotFoundException
    Inherits UserAuthenticationException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The result is never empty, since blanks and Nothing become the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UserAuthenticationCondition As String)
        MyBase.New("UserAuthentication Not Found")
        m_Condition = UserAuthenticationCondition
    End Sub
End Class

''' <summary>
''' The fixed message "UserAuthentication Overflow" does not include the condition passed in.
''' </summary>
<Serializable()> _
Public Class UserAuthenticationOverflowException
    Inherits UserAuthenticationException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UserAuthenticationCondition As String)
        MyBase.New("UserAuthentication Overflow")
        m_Condition = UserAuthenticationCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless and caught under UserAuthenticationException as well.
''' </summary>
<Serializable()> _
Public Class NoCurrentUserAuthenticationException
    Inherits UserAuthenticationException
    Public Sub New()
        MyBase.New("No Current UserAuthentication")
    End Sub
End Class

#End Region

#Region " UserGroup "

''' <summary>
''' This is the UserGroup family root, forwarding its message to DShopaidException unchanged.
''' </summary>
<Serializable()> _
Public Class UserGroupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class UserGroupNotFoundException
    Inherits UserGroupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "GroupId = 2" returns "GroupId = 2", while Nothing returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UserGroupCondition As String)
        MyBase.New("UserGroup Not Found")
        m_Condition = UserGroupCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is fixed, and its detail is held in the condition.
''' </summary>
<Serializable()> _
Public Class UserGroupOverflowException
    Inherits UserGroupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UserGroupCondition As String)
        MyBase.New("UserGroup Overflow")
        m_Condition = UserGroupCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and adds no members.
''' </summary>
<Serializable()> _
Public Class NoCurrentUserGroupException
    Inherits UserGroupException
    Public Sub New()
        MyBase.New("No Current UserGroup")
    End Sub
End Class

#End Region

#Region " UserinoutStatus "

''' <summary>
''' This is the UserinoutStatus family root. This region has only the NotFound and Overflow types
''' beneath it.
''' </summary>
<Serializable()> _
Public Class UserinoutStatusException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class UserinoutStatusNotFoundException
    Inherits UserinoutStatusException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The comparison is exact, so only "" or Nothing produce the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UserinoutStatusCondition As String)
        MyBase.New("UserinoutStatus Not Found")
        m_Condition = UserinoutStatusCondition
    End Sub
End Class

''' <summary>
''' This Overflow type reports through OverflowCondition under the same fallback rule as the
''' NotFound type.
''' </summary>
<Serializable()> _
Public Class UserinoutStatusOverflowException
    Inherits UserinoutStatusException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal UserinoutStatusCondition As String)
        MyBase.New("UserinoutStatus Overflow")
        m_Condition = UserinoutStatusCondition
    End Sub
End Class

#End Region

#Region " VATOutputBreakup "

''' <summary>
''' This is the VATOutputBreakup family root, unrelated through inheritance to the TaxInputBreakup
''' types.
''' </summary>
<Serializable()> _
Public Class VATOutputBreakupException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class VATOutputBreakupNotFoundException
    Inherits VATOutputBreakupException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "Rate = 5" returns "Rate = 5", and "" returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal VATOutputBreakupCondition As String)
        MyBase.New("VATOutputBreakup Not Found")
        m_Condition = VATOutputBreakupCondition
    End Sub
End Class

''' <summary>
''' The constructor passes "VATOutputBreakup Overflow" to the base before storing the condition.
''' </summary>
<Serializable()> _
Public Class VATOutputBreakupOverflowException
    Inherits VATOutputBreakupException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal VATOutputBreakupCondition As String)
        MyBase.New("VATOutputBreakup Overflow")
        m_Condition = VATOutputBreakupCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless, with its fixed message only.
''' </summary>
<Serializable()> _
Public Class NoCurrentVATOutputBreakupException
    Inherits VATOutputBreakupException
    Public Sub New()
        MyBase.New("No Current VATOutputBreakup")
    End Sub
End Class

#End Region

#Region " VehicleMaster "

''' <summary>
''' This is the VehicleMaster family root. The VehicleType type below derives from a different
''' parent, so this root does not catch it.
''' </summary>
<Serializable()> _
Public Class VehicleMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class VehicleMasterNotFoundException
    Inherits VehicleMasterException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' The notice replaces only an empty or Nothing condition; any other text returns
            ' unchanged.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal VehicleMasterCondition As String)
        MyBase.New("VehicleMaster Not Found")
        m_Condition = VehicleMasterCondition
    End Sub
End Class

''' <summary>
''' This Overflow type keeps its own condition field and exposes it through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class VehicleMasterOverflowException
    Inherits VehicleMasterException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal VehicleMasterCondition As String)
        MyBase.New("VehicleMaster Overflow")
        m_Condition = VehicleMasterCondition
    End Sub
End Class

''' <summary>
''' This type takes no arguments and is caught under VehicleMasterException as well.
''' </summary>
<Serializable()> _
Public Class NoCurrentVehicleMasterException
    Inherits VehicleMasterException
    Public Sub New()
        MyBase.New("No Current VehicleMaster")
    End Sub
End Class

#End Region

#Region " VehicleType "

''' <summary>
''' This is the only type in the VehicleType region. It derives from VehicleTypeException, so a
''' Catch for that type takes it.
''' </summary>
<Serializable()> _
Public Class NoCurrentVehicleTypeException
    Inherits VehicleTypeException
    Public Sub New()
        ' The message is fixed, and no condition can be supplied.
        MyBase.New("No Current VehicleType")
    End Sub
End Class

#End Region

#Region " WaiterTableLink "

''' <summary>
''' This is the WaiterTableLink family root. Catching TableMasterException does not take its
''' exceptions.
''' </summary>
<Serializable()> _
Public Class WaiterTableLinkException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class WaiterTableLinkNotFoundException
    Inherits WaiterTableLinkException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' For example, "WaiterId = 3" returns unchanged, and Nothing returns "Condition not
            ' specified in the exception".
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal WaiterTableLinkCondition As String)
        MyBase.New("WaiterTableLink Not Found")
        m_Condition = WaiterTableLinkCondition
    End Sub
End Class

''' <summary>
''' This Overflow type's message is "WaiterTableLink Overflow", and any detail is carried in the
''' condition.
''' </summary>
<Serializable()> _
Public Class WaiterTableLinkOverflowException
    Inherits WaiterTableLinkException
    Private m_Condition As String

    Public ReadOnly Property OverflowCondition() As String
        Get
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal WaiterTableLinkCondition As String)
        MyBase.New("WaiterTableLink Overflow")
        m_Condition = WaiterTableLinkCondition
    End Sub
End Class

#End Region

#Region " WarehouseStock "

''' <summary>
''' This is the WarehouseStock family root. This region declares a NotFound type and a NoCurrent
''' type beneath it, but no Overflow type.
''' </summary>
<Serializable()> _
Public Class WarehouseStockException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<Serializable()> _
Public Class WarehouseStockNotFoundException
    Inherits WarehouseStockException
    Private m_Condition As String

    Public ReadOnly Property FailedCondition() As String
        Get
            ' Worked case: "ItemId = 77" returns "ItemId = 77", and "" returns the notice.
            Return If(m_Condition <> "", m_Condition, "Condition not specified in the exception")
        End Get
    End Property

    Public Sub New(ByVal WarehouseStockCondition As String)
        ' The fixed message "WarehouseStock Not Found" is set before the condition is stored, so
        ' the base constructor never sees the condition.
        MyBase.New("WarehouseStock Not Found")
        m_Condition = WarehouseStockCondition
    End Sub
End Class

''' <summary>
''' This type is parameterless. It sits beside the NotFound type under WarehouseStockException, and
''' neither derives from the other.
''' </summary>
<Serializable()> _
Public Class NoCurrentWarehouseStockException
    Inherits WarehouseStockException
    Public Sub New()
        MyBase.New("No Current WarehouseStock")
    End Sub
End Class

#End Region

