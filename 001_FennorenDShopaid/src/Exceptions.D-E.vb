''' <summary>
''' Declares exception families for a run of record kinds, from DivisionCustomerLink through
''' ExcelImportTemplate, all rooted in DShopaidException. A family has a general exception that
''' passes any message upward, and most families add a not-found and an overflow variant, which pair
''' a fixed message with a condition string from the caller, and a no-current variant that carries
''' only a fixed message. Throwing code picks the variant. Handlers can catch that variant, the
''' family base, or DShopaidException to cover every family at once. The condition is kept apart
''' from the message and read back through FailedCondition or OverflowCondition, which substitute a
''' notice when none was given.
''' </summary>
<System.Serializable()> _
Public Class DivisionCustomerLinkOverflowException
    Inherits DivisionCustomerLinkException
    ''' <summary>
    ''' Holds the condition text exactly as the constructor received it, which may be Nothing or
    ''' empty. The substitution happens only when OverflowCondition is read. The field is private
    ''' and is set only in the constructor, so it cannot change after the exception is thrown.
    ''' </summary>
    Private m_Condition As String
    ''' <summary>
    ''' Read-only accessor for what overflowed. Handlers must read this property rather than
    ''' Message, because only the fixed text goes to the base constructor and the condition never
    ''' reaches it.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' Visual Basic string comparison treats Nothing as equal to an empty string, so both
            ' New(Nothing) and New("") take the Else branch. Any other text is returned unchanged,
            ' even a single space.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                ' The result is never Nothing or empty, so a caller can log or display it without
                ' a check. The substitute is produced at read time, and the stored field still
                ' holds the original empty value.
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New("limit of 10 links reached") produces an exception whose base constructor
    ''' receives "DivisionCustomerLink Overflow" and whose OverflowCondition returns "limit of 10
    ''' links reached".
    ''' </summary>
    Public Sub New(ByVal DivisionCustomerLinkCondition As String)
        ' A Visual Basic constructor must call MyBase.New as its first statement. That is why the
        ' condition can only be stored after it, and why the base sees just this fixed text.
        MyBase.New("DivisionCustomerLink Overflow")
        m_Condition = DivisionCustomerLinkCondition
    End Sub
End Class

''' <summary>
''' This variant carries no condition and has no condition property. The fixed text it hands to its
''' family base is all it adds, so handlers distinguish it only by its type.
''' </summary>
<System.Serializable()> _
Public Class NoCurrentDivisionCustomerLinkException
    Inherits DivisionCustomerLinkException

    ''' <summary>
    ''' Parameterless, unlike the not-found and overflow variants, so a throw site writes just New
    ''' NoCurrentDivisionCustomerLinkException() with nothing to supply.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current DivisionCustomerLink")
    End Sub
End Class

''' <summary>
''' General exception for the Division family. A Catch for DivisionException also catches
''' DivisionNotFoundException, DivisionOverflowException and NoCurrentDivisionException, because all
''' three inherit from it.
''' </summary>
<System.Serializable()> _
Public Class DivisionException
    Inherits DShopaidException

    ''' <summary>
    ''' This is the only constructor, and it takes a message. Visual Basic therefore generates no
    ''' parameterless one, so New DivisionException() does not compile and each subclass must pass a
    ''' message through MyBase.New.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        ' The message is forwarded untouched. This class adds no state of its own, so whatever
        ' text the caller gives is exactly what DShopaidException receives.
        MyBase.New(Message)
    End Sub
End Class

''' <summary>
''' The chain runs from this class through DivisionException to DShopaidException. Catch clauses in
''' a Try block are tested in order, so a Catch for this class must come before one for
''' DivisionException, or the broader clause takes it first.
''' </summary>
<System.Serializable()> _
Public Class DivisionNotFoundException
    Inherits DivisionException
    Private m_Condition As String
    ''' <summary>
    ''' The not-found variant calls this property FailedCondition, and the overflow variant calls it
    ''' OverflowCondition. Neither exists on DivisionException, so a handler that caught the family
    ''' base must check the runtime type and cast before reading either one.
    ''' </summary>
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New("DivisionId = 7") stores that text. FailedCondition then returns "DivisionId =
    ''' 7", while the base constructor gets "Division Not Found".
    ''' </summary>
    Public Sub New(ByVal DivisionCondition As String)
        MyBase.New("Division Not Found")
        m_Condition = DivisionCondition
    End Sub
End Class

''' <summary>
''' A sibling of DivisionNotFoundException, not a subclass. Each declares its own private
''' m_Condition, so they share nothing, and catching one never catches the other.
''' </summary>
<System.Serializable()> _
Public Class DivisionOverflowException
    Inherits DivisionException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionCondition As String)
        MyBase.New("Division Overflow")
        m_Condition = DivisionCondition
    End Sub
End Class

''' <summary>
''' SerializableAttribute is not inherited by derived classes, which is why every class here carries
''' it itself. A new class added without the attribute would not be marked serializable, even though
''' its parents are.
''' </summary>
<System.Serializable()> _
Public Class NoCurrentDivisionException
    Inherits DivisionException

    Public Sub New()
        MyBase.New("No Current Division")
    End Sub
End Class

''' <summary>
''' Root of the DivisionGroup family. DivisionGroup and Division are sibling families under
''' DShopaidException, so a Catch for DivisionException does not catch a
''' DivisionGroupNotFoundException.
''' </summary>
<System.Serializable()> _
Public Class DivisionGroupException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionGroupNotFoundException
    Inherits DivisionGroupException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' The check runs on every read rather than once at construction. Reading
            ' FailedCondition twice therefore does the same comparison twice and returns the same
            ' text both times.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionGroupCondition As String)
        ' The fixed messages follow one pattern: the family stem followed by " Not Found" or "
        ' Overflow", or the stem preceded by "No Current ". Here the stem DivisionGroup gives
        ' "DivisionGroup Not Found".
        MyBase.New("DivisionGroup Not Found")
        m_Condition = DivisionGroupCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionGroupOverflowException
    Inherits DivisionGroupException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionGroupCondition As String)
        MyBase.New("DivisionGroup Overflow")
        m_Condition = DivisionGroupCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDivisionGroupException
    Inherits DivisionGroupException

    Public Sub New()
        MyBase.New("No Current DivisionGroup")
    End Sub
End Class

''' <summary>
''' Root of the DivisionLocationLink family. It derives directly from DShopaidException, not from
''' DivisionException, so Division handlers do not see link failures.
''' </summary>
<System.Serializable()> _
Public Class DivisionLocationLinkException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionLocationLinkNotFoundException
    Inherits DivisionLocationLinkException
    Private m_Condition As String
    ''' <summary>
    ''' Callers reach this only after catching DivisionLocationLinkNotFoundException itself. The
    ''' family base exposes no condition, so a Catch at that level must cast first.
    ''' </summary>
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionLocationLinkCondition As String)
        MyBase.New("DivisionLocationLink Not Found")
        m_Condition = DivisionLocationLinkCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionLocationLinkOverflowException
    Inherits DivisionLocationLinkException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New(Nothing) is accepted without error. OverflowCondition then returns the notice
    ''' text, because Nothing compares equal to an empty string in the getter.
    ''' </summary>
    Public Sub New(ByVal DivisionLocationLinkCondition As String)
        MyBase.New("DivisionLocationLink Overflow")
        m_Condition = DivisionLocationLinkCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDivisionLocationLinkException
    Inherits DivisionLocationLinkException

    Public Sub New()
        MyBase.New("No Current DivisionLocationLink")
    End Sub
End Class

''' <summary>
''' Root of the DivisionSupplierLink family. Its three variants below follow the same layout as the
''' other link families, and only their stem text and type identity differ.
''' </summary>
<System.Serializable()> _
Public Class DivisionSupplierLinkException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionSupplierLinkNotFoundException
    Inherits DivisionSupplierLinkException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The condition parameter is stored as given, with no trimming or validation. Leading and
    ''' trailing spaces survive into FailedCondition.
    ''' </summary>
    Public Sub New(ByVal DivisionSupplierLinkCondition As String)
        MyBase.New("DivisionSupplierLink Not Found")
        m_Condition = DivisionSupplierLinkCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionSupplierLinkOverflowException
    Inherits DivisionSupplierLinkException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionSupplierLinkCondition As String)
        MyBase.New("DivisionSupplierLink Overflow")
        m_Condition = DivisionSupplierLinkCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDivisionSupplierLinkException
    Inherits DivisionSupplierLinkException

    Public Sub New()
        MyBase.New("No Current DivisionSupplierLink")
    End Sub
End Class

''' <summary>
''' Root of the DivisionTrans family. A handler for DShopaidException catches this and every other
''' family here, so it should sit after any more specific Catch clauses.
''' </summary>
<System.Serializable()> _
Public Class DivisionTransException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionTransNotFoundException
    Inherits DivisionTransException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionTransCondition As String)
        MyBase.New("DivisionTrans Not Found")
        m_Condition = DivisionTransCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionTransOverflowException
    Inherits DivisionTransException
    Private m_Condition As String
    ''' <summary>
    ''' Only the getter is declared and there is no setter, so code that catches this exception
    ''' cannot rewrite the condition before rethrowing it.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionTransCondition As String)
        MyBase.New("DivisionTrans Overflow")
        m_Condition = DivisionTransCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDivisionTransException
    Inherits DivisionTransException

    Public Sub New()
        MyBase.New("No Current DivisionTrans")
    End Sub
End Class

''' <summary>
''' Root of the DivisionWiseSalesRepCommission family. For this stem, the pattern of fixed messages
''' yields "DivisionWiseSalesRepCommission Not Found", "DivisionWiseSalesRepCommission Overflow" and
''' "No Current DivisionWiseSalesRepCommission".
''' </summary>
<System.Serializable()> _
Public Class DivisionWiseSalesRepCommissionException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionWiseSalesRepCommissionNotFoundException
    Inherits DivisionWiseSalesRepCommissionException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionWiseSalesRepCommissionCondition As String)
        MyBase.New("DivisionWiseSalesRepCommission Not Found")
        m_Condition = DivisionWiseSalesRepCommissionCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DivisionWiseSalesRepCommissionOverflowException
    Inherits DivisionWiseSalesRepCommissionException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DivisionWiseSalesRepCommissionCondition As String)
        MyBase.New("DivisionWiseSalesRepCommission Overflow")
        m_Condition = DivisionWiseSalesRepCommissionCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDivisionWiseSalesRepCommissionException
    Inherits DivisionWiseSalesRepCommissionException

    ''' <summary>
    ''' No condition can be attached to this variant. A caller that needs context must either choose
    ''' a different variant or build a DivisionWiseSalesRepCommissionException with a custom
    ''' message.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current DivisionWiseSalesRepCommission")
    End Sub
End Class

''' <summary>
''' Root of the Doctor family. Unlike its subclasses, it accepts any message text, which makes it
''' the one to use when none of the fixed wordings fits.
''' </summary>
<System.Serializable()> _
Public Class DoctorException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DoctorNotFoundException
    Inherits DoctorException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New("Name = 'X'") stores the condition. The base constructor receives "Doctor Not
    ''' Found", and FailedCondition later returns "Name = 'X'".
    ''' </summary>
    Public Sub New(ByVal DoctorCondition As String)
        MyBase.New("Doctor Not Found")
        m_Condition = DoctorCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DoctorOverflowException
    Inherits DoctorException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DoctorCondition As String)
        MyBase.New("Doctor Overflow")
        m_Condition = DoctorCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDoctorException
    Inherits DoctorException

    Public Sub New()
        MyBase.New("No Current Doctor")
    End Sub
End Class

''' <summary>
''' DoDetail and DoHeader are separate families, each deriving directly from DShopaidException.
''' Catching DoHeaderException does not catch DoDetail failures, and catching DoDetailException does
''' not catch DoHeader failures.
''' </summary>
<System.Serializable()> _
Public Class DoDetailException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DoDetailNotFoundException
    Inherits DoDetailException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DoDetailCondition As String)
        MyBase.New("DoDetail Not Found")
        m_Condition = DoDetailCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DoDetailOverflowException
    Inherits DoDetailException
    Private m_Condition As String
    ''' <summary>
    ''' The condition is exposed only as a string. Structured values such as keys or counts must be
    ''' formatted into text by the thrower, because nothing here parses them back.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DoDetailCondition As String)
        MyBase.New("DoDetail Overflow")
        m_Condition = DoDetailCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDoDetailException
    Inherits DoDetailException

    Public Sub New()
        MyBase.New("No Current DoDetail")
    End Sub
End Class

''' <summary>
''' Root of the DoHeader family. It declares no fields, so the only data a plain DoHeaderException
''' carries is the message it passes to DShopaidException.
''' </summary>
<System.Serializable()> _
Public Class DoHeaderException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DoHeaderNotFoundException
    Inherits DoHeaderException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DoHeaderCondition As String)
        MyBase.New("DoHeader Not Found")
        m_Condition = DoHeaderCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DoHeaderOverflowException
    Inherits DoHeaderException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DoHeaderCondition As String)
        MyBase.New("DoHeader Overflow")
        m_Condition = DoHeaderCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDoHeaderException
    Inherits DoHeaderException

    Public Sub New()
        MyBase.New("No Current DoHeader")
    End Sub
End Class

''' <summary>
''' Root of the Drug family. DrugManufacturerException below shares the name prefix but inherits
''' DShopaidException directly, so a Catch for DrugException does not catch manufacturer failures.
''' </summary>
<System.Serializable()> _
Public Class DrugException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DrugNotFoundException
    Inherits DrugException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DrugCondition As String)
        MyBase.New("Drug Not Found")
        m_Condition = DrugCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DrugOverflowException
    Inherits DrugException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DrugCondition As String)
        MyBase.New("Drug Overflow")
        m_Condition = DrugCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDrugException
    Inherits DrugException

    Public Sub New()
        MyBase.New("No Current Drug")
    End Sub
End Class

''' <summary>
''' Root of the DrugManufacturer family, which is independent of the Drug family. To handle both
''' with one clause, catch DShopaidException instead.
''' </summary>
<System.Serializable()> _
Public Class DrugManufacturerException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DrugManufacturerNotFoundException
    Inherits DrugManufacturerException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The constructor needs a condition argument, so there is no way to throw this variant without
    ''' one. Passing Nothing or an empty string is the only way to get the notice text back from
    ''' FailedCondition.
    ''' </summary>
    Public Sub New(ByVal DrugManufacturerCondition As String)
        MyBase.New("DrugManufacturer Not Found")
        m_Condition = DrugManufacturerCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DrugManufacturerOverflowException
    Inherits DrugManufacturerException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DrugManufacturerCondition As String)
        MyBase.New("DrugManufacturer Overflow")
        m_Condition = DrugManufacturerCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDrugManufacturerException
    Inherits DrugManufacturerException

    Public Sub New()
        MyBase.New("No Current DrugManufacturer")
    End Sub
End Class

''' <summary>
''' Root of the DutyRoster family. Like every family root here, it requires a message argument and
''' declares no members beyond its constructor.
''' </summary>
<System.Serializable()> _
Public Class DutyRosterException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DutyRosterNotFoundException
    Inherits DutyRosterException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DutyRosterCondition As String)
        MyBase.New("DutyRoster Not Found")
        m_Condition = DutyRosterCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DutyRosterOverflowException
    Inherits DutyRosterException
    Private m_Condition As String
    ''' <summary>
    ''' If the field was left empty, this getter returns the notice text, so the text seen by a
    ''' handler is not always the text that was supplied.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DutyRosterCondition As String)
        MyBase.New("DutyRoster Overflow")
        m_Condition = DutyRosterCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDutyRosterException
    Inherits DutyRosterException

    Public Sub New()
        MyBase.New("No Current DutyRoster")
    End Sub
End Class

''' <summary>
''' DynamicReportAbstract and DynamicReportDetail are separate families. Neither inherits from the
''' other, so each needs its own Catch or a shared DShopaidException handler.
''' </summary>
<System.Serializable()> _
Public Class DynamicReportAbstractException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DynamicReportAbstractNotFoundException
    Inherits DynamicReportAbstractException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DynamicReportAbstractCondition As String)
        MyBase.New("DynamicReportAbstract Not Found")
        m_Condition = DynamicReportAbstractCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DynamicReportAbstractOverflowException
    Inherits DynamicReportAbstractException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DynamicReportAbstractCondition As String)
        MyBase.New("DynamicReportAbstract Overflow")
        m_Condition = DynamicReportAbstractCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDynamicReportAbstractException
    Inherits DynamicReportAbstractException

    Public Sub New()
        MyBase.New("No Current DynamicReportAbstract")
    End Sub
End Class

''' <summary>
''' Root of the DynamicReportDetail family. Its not-found and overflow variants each hold their own
''' private condition field, and neither field is visible through this base.
''' </summary>
<System.Serializable()> _
Public Class DynamicReportDetailException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class DynamicReportDetailNotFoundException
    Inherits DynamicReportDetailException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DynamicReportDetailCondition As String)
        MyBase.New("DynamicReportDetail Not Found")
        m_Condition = DynamicReportDetailCondition
    End Sub
End Class

<System.Serializable()> _
Public Class DynamicReportDetailOverflowException
    Inherits DynamicReportDetailException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal DynamicReportDetailCondition As String)
        MyBase.New("DynamicReportDetail Overflow")
        m_Condition = DynamicReportDetailCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentDynamicReportDetailException
    Inherits DynamicReportDetailException

    Public Sub New()
        MyBase.New("No Current DynamicReportDetail")
    End Sub
End Class

''' <summary>
''' EMailAddressBook, EmailBook and EmailStatus are three unrelated families under
''' DShopaidException. An exception from one is never caught by a handler typed for another.
''' </summary>
<System.Serializable()> _
Public Class EMailAddressBookException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class EMailAddressBookNotFoundException
    Inherits EMailAddressBookException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EMailAddressBookCondition As String)
        MyBase.New("EMailAddressBook Not Found")
        m_Condition = EMailAddressBookCondition
    End Sub
End Class

<System.Serializable()> _
Public Class EMailAddressBookOverflowException
    Inherits EMailAddressBookException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EMailAddressBookCondition As String)
        MyBase.New("EMailAddressBook Overflow")
        m_Condition = EMailAddressBookCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentEMailAddressBookException
    Inherits EMailAddressBookException

    Public Sub New()
        MyBase.New("No Current EMailAddressBook")
    End Sub
End Class

''' <summary>
''' Root of the EmailBook family. This family is distinct from EMailAddressBook, so code raising
''' address-book errors must use the EMailAddressBook types for EMailAddressBook handlers to see
''' them.
''' </summary>
<System.Serializable()> _
Public Class EmailBookException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class EmailBookNotFoundException
    Inherits EmailBookException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EmailBookCondition As String)
        MyBase.New("EmailBook Not Found")
        m_Condition = EmailBookCondition
    End Sub
End Class

<System.Serializable()> _
Public Class EmailBookOverflowException
    Inherits EmailBookException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EmailBookCondition As String)
        MyBase.New("EmailBook Overflow")
        m_Condition = EmailBookCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentEmailBookException
    Inherits EmailBookException

    Public Sub New()
        MyBase.New("No Current EmailBook")
    End Sub
End Class

''' <summary>
''' Root of the EmailStatus family. Its variants below mirror the other families, and the fixed
''' texts use the stem EmailStatus.
''' </summary>
<System.Serializable()> _
Public Class EmailStatusException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class EmailStatusNotFoundException
    Inherits EmailStatusException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EmailStatusCondition As String)
        MyBase.New("EmailStatus Not Found")
        m_Condition = EmailStatusCondition
    End Sub
End Class

<System.Serializable()> _
Public Class EmailStatusOverflowException
    Inherits EmailStatusException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EmailStatusCondition As String)
        MyBase.New("EmailStatus Overflow")
        m_Condition = EmailStatusCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentEmailStatusException
    Inherits EmailStatusException

    Public Sub New()
        MyBase.New("No Current EmailStatus")
    End Sub
End Class

''' <summary>
''' Root of the emp family. The lowercase stem appears verbatim in its fixed texts, for example "emp
''' Not Found" and "No Current emp".
''' </summary>
<System.Serializable()> _
Public Class empException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class empNotFoundException
    Inherits empException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Example: New("id 12") gives an exception whose base constructor receives "emp Not Found" and
    ''' whose FailedCondition returns "id 12".
    ''' </summary>
    Public Sub New(ByVal empCondition As String)
        MyBase.New("emp Not Found")
        m_Condition = empCondition
    End Sub
End Class

<System.Serializable()> _
Public Class empOverflowException
    Inherits empException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal empCondition As String)
        MyBase.New("emp Overflow")
        m_Condition = empCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentempException
    Inherits empException

    Public Sub New()
        MyBase.New("No Current emp")
    End Sub
End Class

''' <summary>
''' Root of the Empinfo family. The emp, Empinfo and Employee families are three separate
''' hierarchies, so catching one root leaves the other two uncaught.
''' </summary>
<System.Serializable()> _
Public Class EmpinfoException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class EmpinfoNotFoundException
    Inherits EmpinfoException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EmpinfoCondition As String)
        MyBase.New("Empinfo Not Found")
        m_Condition = EmpinfoCondition
    End Sub
End Class

<System.Serializable()> _
Public Class EmpinfoOverflowException
    Inherits EmpinfoException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EmpinfoCondition As String)
        MyBase.New("Empinfo Overflow")
        m_Condition = EmpinfoCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentEmpinfoException
    Inherits EmpinfoException

    Public Sub New()
        MyBase.New("No Current Empinfo")
    End Sub
End Class

''' <summary>
''' Root of the Employee family. Catching EmployeeException covers EmployeeNotFoundException,
''' EmployeeOverflowException and NoCurrentEmployeeException, but not the emp or Empinfo types.
''' </summary>
<System.Serializable()> _
Public Class EmployeeException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class EmployeeNotFoundException
    Inherits EmployeeException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EmployeeCondition As String)
        MyBase.New("Employee Not Found")
        m_Condition = EmployeeCondition
    End Sub
End Class

<System.Serializable()> _
Public Class EmployeeOverflowException
    Inherits EmployeeException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EmployeeCondition As String)
        MyBase.New("Employee Overflow")
        m_Condition = EmployeeCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentEmployeeException
    Inherits EmployeeException

    Public Sub New()
        MyBase.New("No Current Employee")
    End Sub
End Class

''' <summary>
''' Root of the EporterSetting family. The stem is used as written, both in the type names and in
''' the fixed message texts of its variants.
''' </summary>
<System.Serializable()> _
Public Class EporterSettingException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class EporterSettingNotFoundException
    Inherits EporterSettingException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EporterSettingCondition As String)
        MyBase.New("EporterSetting Not Found")
        m_Condition = EporterSettingCondition
    End Sub
End Class

<System.Serializable()> _
Public Class EporterSettingOverflowException
    Inherits EporterSettingException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EporterSettingCondition As String)
        MyBase.New("EporterSetting Overflow")
        m_Condition = EporterSettingCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentEporterSettingException
    Inherits EporterSettingException

    Public Sub New()
        MyBase.New("No Current EporterSetting")
    End Sub
End Class

''' <summary>
''' Root of the EventDetails family. EventDetails and EventLog below are independent families, even
''' though their names share the Event prefix.
''' </summary>
<System.Serializable()> _
Public Class EventDetailsException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class EventDetailsNotFoundException
    Inherits EventDetailsException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EventDetailsCondition As String)
        MyBase.New("EventDetails Not Found")
        m_Condition = EventDetailsCondition
    End Sub
End Class

<System.Serializable()> _
Public Class EventDetailsOverflowException
    Inherits EventDetailsException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EventDetailsCondition As String)
        MyBase.New("EventDetails Overflow")
        m_Condition = EventDetailsCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentEventDetailsException
    Inherits EventDetailsException

    Public Sub New()
        MyBase.New("No Current EventDetails")
    End Sub
End Class

''' <summary>
''' Root of the EventLog family. Its subclasses repeat the shared pattern: the not-found and
''' overflow variants take a condition, and the no-current variant takes nothing.
''' </summary>
<System.Serializable()> _
Public Class EventLogException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class

<System.Serializable()> _
Public Class EventLogNotFoundException
    Inherits EventLogException
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EventLogCondition As String)
        MyBase.New("EventLog Not Found")
        m_Condition = EventLogCondition
    End Sub
End Class

<System.Serializable()> _
Public Class EventLogOverflowException
    Inherits EventLogException
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal EventLogCondition As String)
        MyBase.New("EventLog Overflow")
        m_Condition = EventLogCondition
    End Sub
End Class

<System.Serializable()> _
Public Class NoCurrentEventLogException
    Inherits EventLogException

    Public Sub New()
        MyBase.New("No Current EventLog")
    End Sub
End Class

''' <summary>
''' Root of the ExcelImportTemplate family. It accepts any message and forwards it to
''' DShopaidException unchanged, so catching it covers anything thrown as
''' ExcelImportTemplateException or a subclass.
''' </summary>
<System.Serializable()> _
Public Class ExcelImportTemplateException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
