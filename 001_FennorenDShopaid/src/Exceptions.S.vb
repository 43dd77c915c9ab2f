#Region "salesbasedorder"
''' <summary>
''' Raised when a lookup for a salesbasedorder finds no matching record. Message is always the fixed
''' text "salesbasedorder Not Found". The lookup condition is kept apart in FailedCondition, so a
''' handler that logs only Message loses it.
''' </summary>
<Serializable()> _
Public Class salesbasedorderNotFoundException : Inherits salesbasedorderException
''' <summary>
''' Holds the condition exactly as the constructor received it. Only the constructor writes it and
''' only FailedCondition reads it, and that getter replaces Nothing or "" with fallback text.
''' </summary>
Private m_Condition As String

''' <summary>
''' The condition is stored as given with no check. Nothing and "" are both accepted here and are
''' only handled when the property is read.
''' </summary>
Public Sub New(ByVal salesbasedorderCondition As String)
  MyBase.New("salesbasedorder Not Found")
  m_Condition = salesbasedorderCondition 
End Sub

''' <summary>
''' Read-only, so the condition cannot change after the exception is thrown.
''' </summary>
Public ReadOnly Property FailedCondition As String
  Get
    ' In Visual Basic, = between strings treats Nothing as equal to "", so a Nothing condition
    ' also takes this branch and the property never returns Nothing. Example: New
    ' salesbasedorderNotFoundException(Nothing).FailedCondition gives "Condition not specified in
    ' the exception".
    If m_Condition = "" Then 
      ' The fallback is ordinary text, not Nothing, so logging or concatenating FailedCondition
      ' gives a readable line either way. A caller can only tell that no condition was given by
      ' comparing the result with this exact string.
      Return "Condition not specified in the exception"
    Else
      ' Only Nothing and "" compare equal to "" in the test above, so any other value comes back
      ' unchanged. Example: a condition of " " returns " ", not the fallback.
      Return m_Condition
    End If
  End Get 
End Property

End Class

''' <summary>
''' Same shape as the not-found type, but the condition is read through OverflowCondition, not
''' FailedCondition. The two names are not interchangeable, and a handler catching only the shared
''' base cannot read either one without casting.
''' </summary>
<Serializable()> _
Public Class salesbasedorderOverflowException : Inherits salesbasedorderException
''' <summary>
''' A separate private field from the not-found type's. The two classes share no storage, so each
''' instance carries only the condition given to its own constructor.
''' </summary>
Private m_Condition As String

Public Sub New(ByVal salesbasedorderCondition As String)
  ' Fixed message, as in the not-found type. It tells the two cases apart, but the condition
  ' itself is reachable only through OverflowCondition.
  MyBase.New("salesbasedorder Overflow")
  ' Stored without any check, just as in the not-found type. Nothing and "" are only dealt with
  ' when OverflowCondition is read.
  m_Condition = salesbasedorderCondition 
End Sub

''' <summary>
''' Same empty-or-Nothing fallback as FailedCondition, so callers can print the result without a
''' null check.
''' </summary>
Public ReadOnly Property OverflowCondition As String
  Get
    ' Same test as in FailedCondition. Nothing or "" selects the fallback, and anything else,
    ' including a string of spaces, is returned as stored.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SalesCreditDebitInfo"
''' <summary>
''' Carries no condition. It signals that an operation needed a current SalesCreditDebitInfo record
''' and had none, so the fixed message is the only detail.
''' </summary>
<Serializable()> _
Public Class NoCurrentSalesCreditDebitInfoException : Inherits SalesCreditDebitInfoException

''' <summary>
''' Takes no argument, so nothing identifying the expected record reaches a handler. Code that needs
''' to report which record was missing has to do so outside this exception.
''' </summary>
Public Sub New() 
  ' The fixed text passes through SalesCreditDebitInfoException to DShopaidException unchanged. It
  ' is the only text that sets this exception apart from its siblings apart from the type itself.
  MyBase.New("No Current SalesCreditDebitInfo")
End Sub

End Class

''' <summary>
''' Common base for every SalesCreditDebitInfo error. Catching it handles the no-current, not-found
''' and overflow cases together, while catching DShopaidException also takes in every other record
''' kind's errors. Declaring it after its subclasses is fine, because order in the file does not
''' affect inheritance in Visual Basic.
''' </summary>
<Serializable()> _
Public Class SalesCreditDebitInfoException : Inherits DShopaidException

''' <summary>
''' The message passes straight to DShopaidException. The derived types always supply fixed text, so
''' only direct construction of this type sets a custom message.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

''' <summary>
''' Follows the same not-found pattern as salesbasedorder: fixed message, condition in
''' FailedCondition with the same fallback for Nothing or "".
''' </summary>
<Serializable()> _
Public Class SalesCreditDebitInfoNotFoundException : Inherits SalesCreditDebitInfoException
''' <summary>
''' Written only in the constructor below and read only by FailedCondition. Because the property is
''' read-only and the field private, the value cannot change after construction.
''' </summary>
Private m_Condition As String

Public Sub New(ByVal SalesCreditDebitInfoCondition As String)
  MyBase.New("SalesCreditDebitInfo Not Found")
  ' The argument is kept as passed, with no trimming or normalizing. For anything other than
  ' Nothing or "", FailedCondition hands back this same string.
  m_Condition = SalesCreditDebitInfoCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Example: with New SalesCreditDebitInfoNotFoundException(""), FailedCondition returns the
    ' fallback text. Message is "SalesCreditDebitInfo Not Found" whether a condition was given or
    ' not.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

''' <summary>
''' Overflow counterpart. Its condition is read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class SalesCreditDebitInfoOverflowException : Inherits SalesCreditDebitInfoException
''' <summary>
''' Independent of the not-found type's field of the same name. Each class declares its own private
''' storage.
''' </summary>
Private m_Condition As String

Public Sub New(ByVal SalesCreditDebitInfoCondition As String)
  MyBase.New("SalesCreditDebitInfo Overflow")
  m_Condition = SalesCreditDebitInfoCondition 
End Sub

''' <summary>
''' Named differently from FailedCondition. A handler that catches SalesCreditDebitInfoException and
''' wants the condition must first test for the not-found or overflow type, then read the property
''' that type declares.
''' </summary>
Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SalesOrderDetail"
''' <summary>
''' Takes no argument, so the fixed text it passes up is its only detail. Catching
''' SalesOrderDetailException handles it together with the not-found and overflow types declared
''' below.
''' </summary>
<Serializable()> _
Public Class NoCurrentSalesOrderDetailException : Inherits SalesOrderDetailException

Public Sub New() 
  MyBase.New("No Current SalesOrderDetail")
End Sub

End Class

''' <summary>
''' Base for all SalesOrderDetail errors. One catch of this type covers its three subclasses.
''' </summary>
<Serializable()> _
Public Class SalesOrderDetailException : Inherits DShopaidException

''' <summary>
''' Any text given here reaches DShopaidException as it is. The three derived types each pass their
''' own fixed string, so direct construction of this type is the only way to set a different
''' message.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

''' <summary>
''' The not-found case for SalesOrderDetail. The message is fixed, and the lookup condition is kept
''' apart and read through FailedCondition.
''' </summary>
<Serializable()> _
Public Class SalesOrderDetailNotFoundException : Inherits SalesOrderDetailException
Private m_Condition As String

Public Sub New(ByVal SalesOrderDetailCondition As String)
  MyBase.New("SalesOrderDetail Not Found")
  ' Accepts Nothing or "" without complaint. The property below turns either into fallback text
  ' when read.
  m_Condition = SalesOrderDetailCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' In Visual Basic, = between strings treats Nothing as equal to "", so one comparison covers
    ' both. FailedCondition therefore never returns Nothing.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

''' <summary>
''' Differs from the not-found type only in its message text and in reading the condition through
''' OverflowCondition instead of FailedCondition.
''' </summary>
<Serializable()> _
Public Class SalesOrderDetailOverflowException : Inherits SalesOrderDetailException
Private m_Condition As String

Public Sub New(ByVal SalesOrderDetailCondition As String)
  MyBase.New("SalesOrderDetail Overflow")
  m_Condition = SalesOrderDetailCondition 
End Sub

''' <summary>
''' Example: SalesOrderDetailOverflowException("qty") returns "qty" here, and its Message stays
''' "SalesOrderDetail Overflow".
''' </summary>
Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SalesOrderHeader"
''' <summary>
''' When a Try has Catch clauses for both this type and SalesOrderHeaderException, this one must
''' come first. The first matching Catch wins, so the base would otherwise take it.
''' </summary>
<Serializable()> _
Public Class NoCurrentSalesOrderHeaderException : Inherits SalesOrderHeaderException

Public Sub New() 
  ' Fixed text. It is the only way a handler that reads only Message can tell this case from the
  ' not-found and overflow ones.
  MyBase.New("No Current SalesOrderHeader")
End Sub

End Class

''' <summary>
''' Base for all SalesOrderHeader errors. It is separate from SalesOrderDetailException, so catching
''' one does not catch the other.
''' </summary>
<Serializable()> _
Public Class SalesOrderHeaderException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SalesOrderHeaderNotFoundException : Inherits SalesOrderHeaderException
''' <summary>
''' Private and set once in the constructor. FailedCondition is its only reader.
''' </summary>
Private m_Condition As String

Public Sub New(ByVal SalesOrderHeaderCondition As String)
  MyBase.New("SalesOrderHeader Not Found")
  m_Condition = SalesOrderHeaderCondition 
End Sub

''' <summary>
''' Read-only. The value seen here is the one given at construction, subject to the Nothing-or-""
''' fallback.
''' </summary>
Public ReadOnly Property FailedCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

''' <summary>
''' The overflow case for SalesOrderHeader, with a fixed message and the condition kept in its own
''' field.
''' </summary>
<Serializable()> _
Public Class SalesOrderHeaderOverflowException : Inherits SalesOrderHeaderException
Private m_Condition As String

Public Sub New(ByVal SalesOrderHeaderCondition As String)
  MyBase.New("SalesOrderHeader Overflow")
  m_Condition = SalesOrderHeaderCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    ' Example: a condition of Nothing gives "Condition not specified in the exception", and
    ' "total" gives "total".
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SalesRep"
''' <summary>
''' Parameterless. Code that throws it cannot attach a condition, so the type and its fixed message
''' are all a handler receives.
''' </summary>
<Serializable()> _
Public Class NoCurrentSalesRepException : Inherits SalesRepException

Public Sub New() 
  MyBase.New("No Current SalesRep")
End Sub

End Class

''' <summary>
''' Base for all SalesRep errors. SalesRepTrans errors do not derive from it and need their own
''' handler.
''' </summary>
<Serializable()> _
Public Class SalesRepException : Inherits DShopaidException

''' <summary>
''' Passes the message straight to DShopaidException. Catching this type covers the no-current,
''' not-found and overflow SalesRep types declared here, but none of the SalesRepTrans ones.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

''' <summary>
''' The not-found case for SalesRep. Its condition sits in FailedCondition and does not appear in
''' Message.
''' </summary>
<Serializable()> _
Public Class SalesRepNotFoundException : Inherits SalesRepException
Private m_Condition As String

Public Sub New(ByVal SalesRepCondition As String)
  MyBase.New("SalesRep Not Found")
  ' Not checked here. Leaving the argument empty only changes what FailedCondition reports later.
  m_Condition = SalesRepCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Nothing and "" both take this branch, because Visual Basic string comparison treats Nothing
    ' as empty.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

''' <summary>
''' The overflow case for SalesRep. Its condition is read through OverflowCondition.
''' </summary>
<Serializable()> _
Public Class SalesRepOverflowException : Inherits SalesRepException
Private m_Condition As String

Public Sub New(ByVal SalesRepCondition As String)
  MyBase.New("SalesRep Overflow")
  m_Condition = SalesRepCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      ' Fallback text for a condition given as Nothing or "". Any other value is returned exactly
      ' as it was stored.
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SalesRepTrans"
''' <summary>
''' Derives from SalesRepTransException, not from SalesRepException, so a catch for SalesRep errors
''' does not receive it.
''' </summary>
<Serializable()> _
Public Class NoCurrentSalesRepTransException : Inherits SalesRepTransException

Public Sub New() 
  MyBase.New("No Current SalesRepTrans")
End Sub

End Class

''' <summary>
''' Base for all SalesRepTrans errors, a sibling of SalesRepException rather than a subclass.
''' </summary>
<Serializable()> _
Public Class SalesRepTransException : Inherits DShopaidException

''' <summary>
''' The message goes unchanged to DShopaidException. This type and SalesRepException are separate
''' children of it.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SalesRepTransNotFoundException : Inherits SalesRepTransException
Private m_Condition As String

''' <summary>
''' The stored condition is not part of Message, which is fixed to "SalesRepTrans Not Found".
''' </summary>
Public Sub New(ByVal SalesRepTransCondition As String)
  MyBase.New("SalesRepTrans Not Found")
  m_Condition = SalesRepTransCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Checks for Nothing or "" on each read rather than once in the constructor, so the stored
    ' field can still hold Nothing.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SalesRepTransOverflowException : Inherits SalesRepTransException
Private m_Condition As String

''' <summary>
''' Same storage rule as the other constructors: no validation, with the empty case handled by the
''' property.
''' </summary>
Public Sub New(ByVal SalesRepTransCondition As String)
  MyBase.New("SalesRepTrans Overflow")
  m_Condition = SalesRepTransCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SalonTicketStylists"
''' <summary>
''' No condition is stored. Catching SalonTicketStylistsException takes in this type along with the
''' not-found and overflow ones.
''' </summary>
<Serializable()> _
Public Class NoCurrentSalonTicketStylistsException : Inherits SalonTicketStylistsException

Public Sub New() 
  MyBase.New("No Current SalonTicketStylists")
End Sub

End Class

''' <summary>
''' Base for all SalonTicketStylists errors.
''' </summary>
<Serializable()> _
Public Class SalonTicketStylistsException : Inherits DShopaidException

''' <summary>
''' The message passes to DShopaidException as it is. This base sits directly beneath
''' DShopaidException.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SalonTicketStylistsNotFoundException : Inherits SalonTicketStylistsException
Private m_Condition As String

''' <summary>
''' The argument is only stored. The constructor never throws on Nothing or "".
''' </summary>
Public Sub New(ByVal SalonTicketStylistsCondition As String)
  MyBase.New("SalonTicketStylists Not Found")
  m_Condition = SalonTicketStylistsCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' One = comparison covers both Nothing and "", since Visual Basic treats them as equal in
    ' string comparison.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SalonTicketStylistsOverflowException : Inherits SalonTicketStylistsException
Private m_Condition As String

Public Sub New(ByVal SalonTicketStylistsCondition As String)
  MyBase.New("SalonTicketStylists Overflow")
  m_Condition = SalonTicketStylistsCondition 
End Sub

''' <summary>
''' The condition is read under this name, not FailedCondition. Code that handles both cases must
''' branch on the concrete type.
''' </summary>
Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SavedQueries4Masters"
''' <summary>
''' Parameterless, with a fixed message. Place its Catch before one for
''' SavedQueries4MastersException if both appear in one Try.
''' </summary>
<Serializable()> _
Public Class NoCurrentSavedQueries4MastersException : Inherits SavedQueries4MastersException

Public Sub New() 
  MyBase.New("No Current SavedQueries4Masters")
End Sub

End Class

''' <summary>
''' Base for all SavedQueries4Masters errors.
''' </summary>
<Serializable()> _
Public Class SavedQueries4MastersException : Inherits DShopaidException

''' <summary>
''' Any text supplied here becomes the exception message through DShopaidException. The derived
''' types pass only fixed strings.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SavedQueries4MastersNotFoundException : Inherits SavedQueries4MastersException
Private m_Condition As String

Public Sub New(ByVal SavedQueries4MastersCondition As String)
  MyBase.New("SavedQueries4Masters Not Found")
  ' Stored as given. Whitespace is not treated as empty, so " " later comes back as " ".
  m_Condition = SavedQueries4MastersCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Nothing or "" yields the fallback text, so callers can print the result without a null
    ' check.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SavedQueries4MastersOverflowException : Inherits SavedQueries4MastersException
Private m_Condition As String

Public Sub New(ByVal SavedQueries4MastersCondition As String)
  MyBase.New("SavedQueries4Masters Overflow")
  m_Condition = SavedQueries4MastersCondition 
End Sub

''' <summary>
''' Read-only, and it returns the fallback text when the stored condition is Nothing or "".
''' </summary>
Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "ScheduleType"
''' <summary>
''' Carries only its fixed message. Catching ScheduleTypeException also catches this.
''' </summary>
<Serializable()> _
Public Class NoCurrentScheduleTypeException : Inherits ScheduleTypeException

Public Sub New() 
  MyBase.New("No Current ScheduleType")
End Sub

End Class

''' <summary>
''' Base for all ScheduleType errors.
''' </summary>
<Serializable()> _
Public Class ScheduleTypeException : Inherits DShopaidException

''' <summary>
''' The message goes straight to DShopaidException, and no condition is stored at this level.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class ScheduleTypeNotFoundException : Inherits ScheduleTypeException
Private m_Condition As String

Public Sub New(ByVal ScheduleTypeCondition As String)
  MyBase.New("ScheduleType Not Found")
  ' Kept apart from Message. A handler that logs only Message loses this value.
  m_Condition = ScheduleTypeCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Example: ScheduleTypeNotFoundException(Nothing).FailedCondition returns "Condition not
    ' specified in the exception".
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class ScheduleTypeOverflowException : Inherits ScheduleTypeException
Private m_Condition As String

Public Sub New(ByVal ScheduleTypeCondition As String)
  MyBase.New("ScheduleType Overflow")
  m_Condition = ScheduleTypeCondition 
End Sub

''' <summary>
''' Same fallback rule as FailedCondition, read under the overflow-specific name.
''' </summary>
Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SchemeDetail"
''' <summary>
''' Derives from SchemeDetailException, so a catch for SchemeHeader errors does not receive it.
''' </summary>
<Serializable()> _
Public Class NoCurrentSchemeDetailException : Inherits SchemeDetailException

Public Sub New() 
  MyBase.New("No Current SchemeDetail")
End Sub

End Class

''' <summary>
''' Base for all SchemeDetail errors. It is separate from SchemeHeaderException, so header and
''' detail failures are caught apart.
''' </summary>
<Serializable()> _
Public Class SchemeDetailException : Inherits DShopaidException

''' <summary>
''' Passes the message through. The not-found and overflow subclasses supply their own fixed texts.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SchemeDetailNotFoundException : Inherits SchemeDetailException
Private m_Condition As String

Public Sub New(ByVal SchemeDetailCondition As String)
  MyBase.New("SchemeDetail Not Found")
  m_Condition = SchemeDetailCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Nothing and "" are treated alike here. Any other string, even one made only of spaces, is
    ' returned unchanged.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SchemeDetailOverflowException : Inherits SchemeDetailException
Private m_Condition As String

Public Sub New(ByVal SchemeDetailCondition As String)
  MyBase.New("SchemeDetail Overflow")
  m_Condition = SchemeDetailCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SchemeHeader"
''' <summary>
''' Takes no argument and passes a fixed message, like each no-current type in this file.
''' </summary>
<Serializable()> _
Public Class NoCurrentSchemeHeaderException : Inherits SchemeHeaderException

Public Sub New() 
  MyBase.New("No Current SchemeHeader")
End Sub

End Class

''' <summary>
''' Base for all SchemeHeader errors.
''' </summary>
<Serializable()> _
Public Class SchemeHeaderException : Inherits DShopaidException

''' <summary>
''' The message goes to DShopaidException unchanged. Catching this type covers the three
''' SchemeHeader subclasses here and no SchemeDetail ones.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SchemeHeaderNotFoundException : Inherits SchemeHeaderException
Private m_Condition As String

Public Sub New(ByVal SchemeHeaderCondition As String)
  MyBase.New("SchemeHeader Not Found")
  m_Condition = SchemeHeaderCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Evaluated on each read, and the stored field is left as it was, so the fallback is never
    ' written back.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SchemeHeaderOverflowException : Inherits SchemeHeaderException
Private m_Condition As String

Public Sub New(ByVal SchemeHeaderCondition As String)
  MyBase.New("SchemeHeader Overflow")
  m_Condition = SchemeHeaderCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SCheque"
''' <summary>
''' No condition is stored, so the type and message are all a handler gets.
''' </summary>
<Serializable()> _
Public Class NoCurrentSChequeException : Inherits SChequeException

Public Sub New() 
  MyBase.New("No Current SCheque")
End Sub

End Class

''' <summary>
''' Base for all SCheque errors.
''' </summary>
<Serializable()> _
Public Class SChequeException : Inherits DShopaidException

''' <summary>
''' Message text passes straight to DShopaidException. Subclasses decide the text they send.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SChequeNotFoundException : Inherits SChequeException
Private m_Condition As String

Public Sub New(ByVal SChequeCondition As String)
  MyBase.New("SCheque Not Found")
  m_Condition = SChequeCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Nothing or "" gives the fallback string. Anything else is the condition exactly as passed.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SChequeOverflowException : Inherits SChequeException
Private m_Condition As String

Public Sub New(ByVal SChequeCondition As String)
  MyBase.New("SCheque Overflow")
  m_Condition = SChequeCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SCreditDebitNote"
''' <summary>
''' Derives from SCreditDebitNoteException. A catch for SalesCreditDebitInfoException does not take
''' it.
''' </summary>
<Serializable()> _
Public Class NoCurrentSCreditDebitNoteException : Inherits SCreditDebitNoteException

Public Sub New() 
  MyBase.New("No Current SCreditDebitNote")
End Sub

End Class

''' <summary>
''' Base for all SCreditDebitNote errors. It is unrelated to SalesCreditDebitInfoException, despite
''' the similar name.
''' </summary>
<Serializable()> _
Public Class SCreditDebitNoteException : Inherits DShopaidException

''' <summary>
''' Passes the message through unchanged. The subclasses below each send fixed text.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SCreditDebitNoteNotFoundException : Inherits SCreditDebitNoteException
Private m_Condition As String

Public Sub New(ByVal SCreditDebitNoteCondition As String)
  MyBase.New("SCreditDebitNote Not Found")
  m_Condition = SCreditDebitNoteCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Example: a condition of "" returns the fallback, while "id=5" returns "id=5".
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SCreditDebitNoteOverflowException : Inherits SCreditDebitNoteException
Private m_Condition As String

Public Sub New(ByVal SCreditDebitNoteCondition As String)
  MyBase.New("SCreditDebitNote Overflow")
  m_Condition = SCreditDebitNoteCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "Season"
''' <summary>
''' Parameterless, with a fixed message. It is caught by SeasonException or by DShopaidException.
''' </summary>
<Serializable()> _
Public Class NoCurrentSeasonException : Inherits SeasonException

Public Sub New() 
  MyBase.New("No Current Season")
End Sub

End Class

''' <summary>
''' Base for all Season errors.
''' </summary>
<Serializable()> _
Public Class SeasonException : Inherits DShopaidException

''' <summary>
''' The message passes to DShopaidException with no change at this level.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SeasonNotFoundException : Inherits SeasonException
Private m_Condition As String

Public Sub New(ByVal SeasonCondition As String)
  MyBase.New("Season Not Found")
  m_Condition = SeasonCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' One comparison handles both Nothing and "", because Visual Basic string = treats Nothing as
    ' empty.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SeasonOverflowException : Inherits SeasonException
Private m_Condition As String

Public Sub New(ByVal SeasonCondition As String)
  MyBase.New("Season Overflow")
  m_Condition = SeasonCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SeriesSetting4Division"
''' <summary>
''' Derives from SeriesSetting4DivisionException, so neither SeriesSettingException nor
''' SeriesSetting4RoleException catches it.
''' </summary>
<Serializable()> _
Public Class NoCurrentSeriesSetting4DivisionException : Inherits SeriesSetting4DivisionException

Public Sub New() 
  MyBase.New("No Current SeriesSetting4Division")
End Sub

End Class

''' <summary>
''' Base for all SeriesSetting4Division errors. It does not derive from SeriesSettingException, so a
''' catch of that type misses these.
''' </summary>
<Serializable()> _
Public Class SeriesSetting4DivisionException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SeriesSetting4DivisionNotFoundException : Inherits SeriesSetting4DivisionException
Private m_Condition As String

''' <summary>
''' The condition is stored unchanged, and the message is fixed whatever is passed.
''' </summary>
Public Sub New(ByVal SeriesSetting4DivisionCondition As String)
  MyBase.New("SeriesSetting4Division Not Found")
  m_Condition = SeriesSetting4DivisionCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SeriesSetting4DivisionOverflowException : Inherits SeriesSetting4DivisionException
Private m_Condition As String

Public Sub New(ByVal SeriesSetting4DivisionCondition As String)
  MyBase.New("SeriesSetting4Division Overflow")
  m_Condition = SeriesSetting4DivisionCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SeriesSetting4Role"
''' <summary>
''' Belongs to the SeriesSetting4Role branch only. Its base sits directly beneath DShopaidException.
''' </summary>
<Serializable()> _
Public Class NoCurrentSeriesSetting4RoleException : Inherits SeriesSetting4RoleException

Public Sub New() 
  MyBase.New("No Current SeriesSetting4Role")
End Sub

End Class

''' <summary>
''' Base for all SeriesSetting4Role errors. Like the division variant, it sits directly under
''' DShopaidException.
''' </summary>
<Serializable()> _
Public Class SeriesSetting4RoleException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SeriesSetting4RoleNotFoundException : Inherits SeriesSetting4RoleException
Private m_Condition As String

Public Sub New(ByVal SeriesSetting4RoleCondition As String)
  MyBase.New("SeriesSetting4Role Not Found")
  m_Condition = SeriesSetting4RoleCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Fallback for Nothing or "". Other values, including whitespace, pass through.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SeriesSetting4RoleOverflowException : Inherits SeriesSetting4RoleException
Private m_Condition As String

Public Sub New(ByVal SeriesSetting4RoleCondition As String)
  MyBase.New("SeriesSetting4Role Overflow")
  m_Condition = SeriesSetting4RoleCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SeriesSetting"
''' <summary>
''' Caught by SeriesSettingException but not by the 4Division or 4Role bases.
''' </summary>
<Serializable()> _
Public Class NoCurrentSeriesSettingException : Inherits SeriesSettingException

Public Sub New() 
  MyBase.New("No Current SeriesSetting")
End Sub

End Class

''' <summary>
''' Base for plain SeriesSetting errors only. The 4Division and 4Role variants are separate
''' branches.
''' </summary>
<Serializable()> _
Public Class SeriesSettingException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SeriesSettingNotFoundException : Inherits SeriesSettingException
Private m_Condition As String

Public Sub New(ByVal SeriesSettingCondition As String)
  MyBase.New("SeriesSetting Not Found")
  m_Condition = SeriesSettingCondition 
End Sub

''' <summary>
''' Read-only. It returns fallback text in place of Nothing or "".
''' </summary>
Public ReadOnly Property FailedCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SeriesSettingOverflowException : Inherits SeriesSettingException
Private m_Condition As String

Public Sub New(ByVal SeriesSettingCondition As String)
  MyBase.New("SeriesSetting Overflow")
  m_Condition = SeriesSettingCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "Setting4Shortcutkey"
''' <summary>
''' Parameterless, with a fixed message. Catching Setting4ShortcutkeyException also takes this type.
''' </summary>
<Serializable()> _
Public Class NoCurrentSetting4ShortcutkeyException : Inherits Setting4ShortcutkeyException

Public Sub New() 
  MyBase.New("No Current Setting4Shortcutkey")
End Sub

End Class

''' <summary>
''' Base for all Setting4Shortcutkey errors.
''' </summary>
<Serializable()> _
Public Class Setting4ShortcutkeyException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class Setting4ShortcutkeyNotFoundException : Inherits Setting4ShortcutkeyException
Private m_Condition As String

Public Sub New(ByVal Setting4ShortcutkeyCondition As String)
  MyBase.New("Setting4Shortcutkey Not Found")
  m_Condition = Setting4ShortcutkeyCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Nothing and "" both select the fallback here, so this property never returns Nothing.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class Setting4ShortcutkeyOverflowException : Inherits Setting4ShortcutkeyException
Private m_Condition As String

Public Sub New(ByVal Setting4ShortcutkeyCondition As String)
  MyBase.New("Setting4Shortcutkey Overflow")
  m_Condition = Setting4ShortcutkeyCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "Shift"
''' <summary>
''' Carries no condition. Handle it through ShiftException along with its siblings, or catch it by
''' its own type first.
''' </summary>
<Serializable()> _
Public Class NoCurrentShiftException : Inherits ShiftException

Public Sub New() 
  MyBase.New("No Current Shift")
End Sub

End Class

''' <summary>
''' Base for all Shift errors.
''' </summary>
<Serializable()> _
Public Class ShiftException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class ShiftNotFoundException : Inherits ShiftException
Private m_Condition As String

Public Sub New(ByVal ShiftCondition As String)
  MyBase.New("Shift Not Found")
  m_Condition = ShiftCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Example: ShiftNotFoundException("") returns the fallback text from this property, and its
    ' Message reads "Shift Not Found".
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class ShiftOverflowException : Inherits ShiftException
Private m_Condition As String

Public Sub New(ByVal ShiftCondition As String)
  MyBase.New("Shift Overflow")
  m_Condition = ShiftCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SizeMaster"
''' <summary>
''' No argument and a fixed message. A handler learns only that a current SizeMaster was needed and
''' absent.
''' </summary>
<Serializable()> _
Public Class NoCurrentSizeMasterException : Inherits SizeMasterException

Public Sub New() 
  MyBase.New("No Current SizeMaster")
End Sub

End Class

''' <summary>
''' Base for all SizeMaster errors.
''' </summary>
<Serializable()> _
Public Class SizeMasterException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SizeMasterNotFoundException : Inherits SizeMasterException
Private m_Condition As String

Public Sub New(ByVal SizeMasterCondition As String)
  MyBase.New("SizeMaster Not Found")
  m_Condition = SizeMasterCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Nothing or "" gives the fallback. Any other stored string is returned unchanged.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SizeMasterOverflowException : Inherits SizeMasterException
Private m_Condition As String

Public Sub New(ByVal SizeMasterCondition As String)
  MyBase.New("SizeMaster Overflow")
  m_Condition = SizeMasterCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "Skin"
''' <summary>
''' Fixed message and no stored data. Caught by SkinException or DShopaidException.
''' </summary>
<Serializable()> _
Public Class NoCurrentSkinException : Inherits SkinException

Public Sub New() 
  MyBase.New("No Current Skin")
End Sub

End Class

''' <summary>
''' Base for all Skin errors.
''' </summary>
<Serializable()> _
Public Class SkinException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SkinNotFoundException : Inherits SkinException
Private m_Condition As String

Public Sub New(ByVal SkinCondition As String)
  MyBase.New("Skin Not Found")
  m_Condition = SkinCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SkinOverflowException : Inherits SkinException
Private m_Condition As String

Public Sub New(ByVal SkinCondition As String)
  MyBase.New("Skin Overflow")
  m_Condition = SkinCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    ' Same fallback rule as the other condition properties in this file, read under the overflow
    ' name.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SlabMaster"
''' <summary>
''' Parameterless. The fixed text passed up is its only detail.
''' </summary>
<Serializable()> _
Public Class NoCurrentSlabMasterException : Inherits SlabMasterException

Public Sub New() 
  MyBase.New("No Current SlabMaster")
End Sub

End Class

''' <summary>
''' Base for all SlabMaster errors.
''' </summary>
<Serializable()> _
Public Class SlabMasterException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SlabMasterNotFoundException : Inherits SlabMasterException
Private m_Condition As String

Public Sub New(ByVal SlabMasterCondition As String)
  MyBase.New("SlabMaster Not Found")
  m_Condition = SlabMasterCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Example: SlabMasterNotFoundException(Nothing).FailedCondition returns the fallback text, and
    ' "slab 2" would be returned as "slab 2".
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SlabMasterOverflowException : Inherits SlabMasterException
Private m_Condition As String

Public Sub New(ByVal SlabMasterCondition As String)
  MyBase.New("SlabMaster Overflow")
  m_Condition = SlabMasterCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SMSEvent"
''' <summary>
''' Derives from SMSEventException, so a catch for SMSEventsSchedulerException does not receive it.
''' </summary>
<Serializable()> _
Public Class NoCurrentSMSEventException : Inherits SMSEventException

Public Sub New() 
  MyBase.New("No Current SMSEvent")
End Sub

End Class

''' <summary>
''' Base for all SMSEvent errors. SMSEventsScheduler errors are a separate branch and are not caught
''' by it.
''' </summary>
<Serializable()> _
Public Class SMSEventException : Inherits DShopaidException

Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

<Serializable()> _
Public Class SMSEventNotFoundException : Inherits SMSEventException
Private m_Condition As String

Public Sub New(ByVal SMSEventCondition As String)
  MyBase.New("SMSEvent Not Found")
  m_Condition = SMSEventCondition 
End Sub

Public ReadOnly Property FailedCondition As String
  Get
    ' Nothing and "" compare equal here, and both produce the fallback text.
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class

<Serializable()> _
Public Class SMSEventOverflowException : Inherits SMSEventException
Private m_Condition As String

Public Sub New(ByVal SMSEventCondition As String)
  MyBase.New("SMSEvent Overflow")
  m_Condition = SMSEventCondition 
End Sub

Public ReadOnly Property OverflowCondition As String
  Get
    If m_Condition = "" Then 
      Return "Condition not specified in the exception"
    Else
      Return m_Condition
    End If
  End Get 
End Property

End Class
#End Region

#Region "SMSEventsScheduler"
''' <summary>
''' Like the other no-current types, it takes no argument and uses a fixed message.
''' </summary>
<Serializable()> _
Public Class NoCurrentSMSEventsSchedulerException : Inherits SMSEventsSchedulerException

Public Sub New() 
  MyBase.New("No Current SMSEventsScheduler")
End Sub

End Class

''' <summary>
''' Base for SMSEventsScheduler errors, a sibling of SMSEventException under DShopaidException.
''' </summary>
<Serializable()> _
Public Class SMSEventsSchedulerException : Inherits DShopaidException

''' <summary>
''' The message passes unchanged to DShopaidException. Among the types in this file, only
''' NoCurrentSMSEventsSchedulerException derives from this base.
''' </summary>
Public Sub New(ByVal Message As String) 
  MyBase.New(Message)
End Sub

End Class

#End Region
