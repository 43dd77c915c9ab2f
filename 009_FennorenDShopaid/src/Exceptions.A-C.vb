Imports Fennoren

#Region " AreaManager "

''' <summary>
''' Holds the condition under which no AreaManager was found, kept apart from the fixed message.
''' </summary>
<Serializable()> Public Class AreaManagerNotFoundException
  Inherits AreaManagerException
  ''' <summary>
  ''' Assigned only in the constructor and never changed afterwards, so the value read is the one
  ''' given when thrown.
  ''' </summary>
  Private m_Condition As String

  ''' <summary>
  ''' This is the only place the condition can be read. The constructor does not pass it to the
  ''' base, so Message never contains it.
  ''' </summary>
  Public ReadOnly Property FailedCondition() As String
    Get
      ' VB's = treats Nothing and "" as equal, so a null or an empty condition both yield the
      ' placeholder text. A condition of " " is not empty and is returned as " ".
      If m_Condition = "" Then
        ' When the condition is Nothing or "", the getter returns this literal instead. The
        ' property therefore never yields Nothing, and a handler can log or join it to other text
        ' without a null test. Example: New(Nothing).FailedCondition gives exactly this sentence.
        Return "Condition not specified in the exception"
      Else
        ' Text that is not empty comes back exactly as stored, with no trimming or case change. A
        ' condition of "Code = 12 " is returned as "Code = 12 ", trailing space included.
        Return m_Condition
      End If
    End Get
  End Property

  ''' <summary>
  ''' Any string is accepted, including Nothing. No check is made here; an empty value is covered
  ''' by the property's fallback.
  ''' </summary>
  Public Sub New(ByVal AreaManagerCondition As String)
    ' Every instance carries the same fixed Message. Tell failures apart by their type or by
    ' FailedCondition, not by matching Message text.
    MyBase.New("AreaManager Not Found")
    ' The field is set after the base call because VB requires MyBase.New to be the first
    ' statement of a constructor. Nothing in this class reads m_Condition before this assignment
    ' has run.
    m_Condition = AreaManagerCondition
  End Sub
End Class

''' <summary>
''' Holds the condition under which an AreaManager limit was exceeded.
''' </summary>
<Serializable()> Public Class AreaManagerOverflowException
  Inherits AreaManagerException
  ''' <summary>
  ''' As with the not-found type, only New below writes this field. Because it is Private, a class
  ''' derived from this one cannot reach it and sees the condition only through OverflowCondition,
  ''' placeholder included.
  ''' </summary>
  Private m_Condition As String
  ''' <summary>
  ''' The name differs from FailedCondition on the not-found type. Code that reads the condition
  ''' from either kind must check the concrete type first.
  ''' </summary>
  Public ReadOnly Property OverflowCondition() As String
    Get
      ' Uses the same empty test as FailedCondition: Nothing and "" both give the placeholder
      ' text.
      If m_Condition = "" Then
        ' The test uses VB string equality, so this branch is taken for "" and for Nothing alike.
        ' OverflowCondition therefore never returns Nothing.
        Return "Condition not specified in the exception"
      Else
        ' Any text that is not empty, even a single space, reaches this branch unchanged. Example:
        ' New("Limit 100 reached").OverflowCondition returns "Limit 100 reached", while Message
        ' stays "AreaManager Overflow".
        Return m_Condition
      End If
    End Get
  End Property

  ''' <summary>
  ''' The argument is not checked. New(Nothing) and New("") both build a usable exception; the only
  ''' visible difference is that OverflowCondition returns the placeholder text.
  ''' </summary>
  Public Sub New(ByVal AreaManagerCondition As String)
    ' The fixed Message is "AreaManager Overflow" whatever condition is given.
    MyBase.New("AreaManager Overflow")
    ' The base constructor has already fixed Message by the time this runs, so the condition has
    ' no way to change the message text chosen above.
    m_Condition = AreaManagerCondition
  End Sub
End Class

''' <summary>
''' Has no condition and takes no arguments, so callers learn only that nothing was selected.
''' </summary>
<Serializable()> Public Class NoCurrentAreaManagerException
  Inherits AreaManagerException
  ''' <summary>
  ''' There is no condition field or property here. A handler that catches AreaManagerException and
  ''' wants a condition must first test whether it holds the not-found or the overflow type.
  ''' </summary>
  Public Sub New()
    ' Message is "No Current AreaManager" for every instance. In Message text, this string alone
    ' separates this case from the not-found and overflow ones.
    MyBase.New("No Current AreaManager")
  End Sub
End Class
#End Region

#Region " AreaSalesmanLink "

''' <summary>
''' Passes Message through unchanged. Catching this type also catches the not-found, overflow and
''' no-current types below it. Put their Catch clauses first, or they are never reached.
''' </summary>
<Serializable()> Public Class AreaSalesmanLinkException
  Inherits DShopaidException
  ''' <summary>
  ''' Inside this constructor the parameter named Message hides the inherited Message property, so
  ''' MyBase.New(Message) passes the argument and not the property's value.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    ' This class adds no prefix or suffix before handing the text on. The three subclasses below
    ' call in here with their own fixed strings, while direct callers may pass any text.
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Pairs a condition from the caller with the fixed Message "AreaSalesmanLink Not Found". Both are
''' set once in New and never change afterwards.
''' </summary>
<Serializable()> Public Class AreaSalesmanLinkNotFoundException
  Inherits AreaSalesmanLinkException
  ''' <summary>
  ''' Private and written only in New, so FailedCondition below is its only reader and applies its
  ''' fallback on every read.
  ''' </summary>
  Private m_Condition As String

  ''' <summary>
  ''' Named FailedCondition like the other not-found types. The overflow sibling calls the same kind
  ''' of data OverflowCondition, so one property name cannot read both.
  ''' </summary>
  Public ReadOnly Property FailedCondition() As String
    Get
      ' A caller that passes the placeholder text itself cannot be told apart from one that
      ' passed nothing.
      If m_Condition = "" Then
        ' Example: New("").FailedCondition gives this literal, and Message is still
        ' "AreaSalesmanLink Not Found".
        Return "Condition not specified in the exception"
      Else
        ' The getter does no formatting of its own. Any layout wanted in logs has to be built into
        ' the string when the exception is thrown.
        Return m_Condition
      End If
    End Get
  End Property

  ''' <summary>
  ''' There is no overload without a condition, so every throw site must pass a string. Nothing or
  ''' "" is still accepted and later reads back as the placeholder text.
  ''' </summary>
  Public Sub New(ByVal AreaSalesmanLinkCondition As String)
    ' This literal is the whole Message. A Catch that filters on Message text would have to match
    ' "AreaSalesmanLink Not Found" exactly, capitals and spacing included.
    MyBase.New("AreaSalesmanLink Not Found")
    ' There is no setter, so the condition a handler reads is the one given when the exception was
    ' built.
    m_Condition = AreaSalesmanLinkCondition
  End Sub
End Class

''' <summary>
''' Built the same way as the not-found type, but the detail is read through OverflowCondition and
''' Message is fixed as "AreaSalesmanLink Overflow".
''' </summary>
<Serializable()> Public Class AreaSalesmanLinkOverflowException
  Inherits AreaSalesmanLinkException
  Private m_Condition As String
  Public ReadOnly Property OverflowCondition() As String
    Get
      ' The empty test also matches Nothing, so an overflow thrown with no detail still reports
      ' the placeholder and not a blank line.
      If m_Condition = "" Then
        Return "Condition not specified in the exception"
      Else
        Return m_Condition
      End If
    End Get
  End Property

  Public Sub New(ByVal AreaSalesmanLinkCondition As String)
    MyBase.New("AreaSalesmanLink Overflow")
    m_Condition = AreaSalesmanLinkCondition
  End Sub
End Class

''' <summary>
''' Takes no argument, so Message is always "No Current AreaSalesmanLink" and only the stack trace
''' tells two instances apart.
''' </summary>
<Serializable()> Public Class NoCurrentAreaSalesmanLinkException
  Inherits AreaSalesmanLinkException
  Public Sub New()
    MyBase.New("No Current AreaSalesmanLink")
  End Sub
End Class
#End Region

#Region " AuditLog "

''' <summary>
''' Base of the AuditLog errors. One Catch on this type handles all three kinds below.
''' </summary>
<Serializable()> Public Class AuditLogException
  Inherits DShopaidException
  ''' <summary>
  ''' The argument is passed up unchanged. The fixed texts of the subclasses arrive through this
  ''' same constructor.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Pairs the fixed Message "AuditLog Not Found" with a free-form condition that is read through
''' FailedCondition.
''' </summary>
<Serializable()> Public Class AuditLogNotFoundException
  Inherits AuditLogException
  ''' <summary>
  ''' Only New writes this field, so its value cannot change between the throw and the Catch that
  ''' reads it.
  ''' </summary>
  Private m_Condition As String

  ''' <summary>
  ''' Gives the placeholder text when the condition is Nothing or "".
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
  ''' Example: New("Entry 7 missing") gives Message "AuditLog Not Found" and FailedCondition "Entry
  ''' 7 missing". New(Nothing) gives the same Message and the placeholder condition.
  ''' </summary>
  Public Sub New(ByVal AuditLogCondition As String)
    MyBase.New("AuditLog Not Found")
    m_Condition = AuditLogCondition
  End Sub
End Class

''' <summary>
''' The AuditLog overflow case. Its detail is exposed as OverflowCondition, not FailedCondition, so
''' handlers must read it by that name.
''' </summary>
<Serializable()> Public Class AuditLogOverflowException
  Inherits AuditLogException
  Private m_Condition As String
  Public ReadOnly Property OverflowCondition() As String
    Get
      ' "" and Nothing share this branch, so OverflowCondition never returns an empty string
      ' either.
      If m_Condition = "" Then
        Return "Condition not specified in the exception"
      Else
        Return m_Condition
      End If
    End Get
  End Property

  Public Sub New(ByVal AuditLogCondition As String)
    ' Two AuditLog overflows with different conditions pass the same literal to the base here, so
    ' their Message text cannot differ.
    MyBase.New("AuditLog Overflow")
    m_Condition = AuditLogCondition
  End Sub
End Class

''' <summary>
''' Carries no data beyond its fixed Message "No Current AuditLog".
''' </summary>
<Serializable()> Public Class NoCurrentAuditLogException
  Inherits AuditLogException
  Public Sub New()
    MyBase.New("No Current AuditLog")
  End Sub
End Class
#End Region

#Region " AutoOrderInfo "

''' <summary>
''' Base of the AutoOrderInfo errors. It takes free message text, unlike the subclasses, whose
''' messages are fixed.
''' </summary>
<Serializable()> Public Class AutoOrderInfoException
  Inherits DShopaidException
  ''' <summary>
  ''' Whatever text arrives is handed to DShopaidException as it is; no text is added here.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Its Message is always "AutoOrderInfo Not Found". The caller's detail is kept apart and read
''' through FailedCondition.
''' </summary>
<Serializable()> Public Class AutoOrderInfoNotFoundException
  Inherits AutoOrderInfoException
  Private m_Condition As String

  Public ReadOnly Property FailedCondition() As String
    Get
      ' Nothing and "" both lead to the placeholder, so a handler cannot use this property to tell
      ' whether a condition was passed at all.
      If m_Condition = "" Then
        Return "Condition not specified in the exception"
      Else
        Return m_Condition
      End If
    End Get
  End Property

  ''' <summary>
  ''' No length limit or format is enforced, so a long condition string is stored whole and returned
  ''' whole.
  ''' </summary>
  Public Sub New(ByVal AutoOrderInfoCondition As String)
    MyBase.New("AutoOrderInfo Not Found")
    m_Condition = AutoOrderInfoCondition
  End Sub
End Class

<Serializable()> Public Class AutoOrderInfoOverflowException
  Inherits AutoOrderInfoException
  Private m_Condition As String
  ''' <summary>
  ''' The detail is read as OverflowCondition. A shared helper that takes AutoOrderInfoException has
  ''' to test for this type before reading it.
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
  ''' Example: New("Qty 5000 &gt; 999") keeps "Qty 5000 &gt; 999" for OverflowCondition, while
  ''' Message is "AutoOrderInfo Overflow".
  ''' </summary>
  Public Sub New(ByVal AutoOrderInfoCondition As String)
    MyBase.New("AutoOrderInfo Overflow")
    m_Condition = AutoOrderInfoCondition
  End Sub
End Class

''' <summary>
''' No condition is stored, so there is nothing to read beyond the fixed Message "No Current
''' AutoOrderInfo".
''' </summary>
<Serializable()> Public Class NoCurrentAutoOrderInfoException
  Inherits AutoOrderInfoException
  Public Sub New()
    MyBase.New("No Current AutoOrderInfo")
  End Sub
End Class
#End Region

#Region " AutoUpd "

''' <summary>
''' Base of the AutoUpd errors. Catch the specific subclasses before this one.
''' </summary>
<Serializable()> Public Class AutoUpdException
  Inherits DShopaidException
  ''' <summary>
  ''' The three AutoUpd subclasses below come through here with their fixed strings.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for AutoUpd. The condition and the Message are kept in separate places and never
''' merged.
''' </summary>
<Serializable()> Public Class AutoUpdNotFoundException
  Inherits AutoUpdException
  Private m_Condition As String

  Public ReadOnly Property FailedCondition() As String
    Get
      ' The same comparison as in the other getters, so "" and Nothing both give the placeholder
      ' text.
      If m_Condition = "" Then
        Return "Condition not specified in the exception"
      Else
        Return m_Condition
      End If
    End Get
  End Property

  ''' <summary>
  ''' Example: New("Version row absent") gives FailedCondition "Version row absent" and Message
  ''' "AutoUpd Not Found".
  ''' </summary>
  Public Sub New(ByVal AutoUpdCondition As String)
    MyBase.New("AutoUpd Not Found")
    m_Condition = AutoUpdCondition
  End Sub
End Class

''' <summary>
''' Overflow case for AutoUpd. Its detail is read through OverflowCondition.
''' </summary>
<Serializable()> Public Class AutoUpdOverflowException
  Inherits AutoUpdException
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
  ''' The base receives only the fixed text, so the condition has no way into Message.
  ''' </summary>
  Public Sub New(ByVal AutoUpdCondition As String)
    MyBase.New("AutoUpd Overflow")
    m_Condition = AutoUpdCondition
  End Sub
End Class

''' <summary>
''' Has no state of its own; every instance carries Message "No Current AutoUpd".
''' </summary>
<Serializable()> Public Class NoCurrentAutoUpdException
  Inherits AutoUpdException
  Public Sub New()
    MyBase.New("No Current AutoUpd")
  End Sub
End Class
#End Region

#Region " BackupDetails "

''' <summary>
''' Base of the BackupDetails errors. A Catch on it takes the not-found, overflow and no-current
''' cases alike.
''' </summary>
<Serializable()> Public Class BackupDetailsException
  Inherits DShopaidException
  ''' <summary>
  ''' The message is passed up unchanged. The subclasses' fixed strings and any direct caller's text
  ''' follow the same path.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BackupDetails. The condition is stored next to the fixed Message
''' "BackupDetails Not Found".
''' </summary>
<Serializable()> Public Class BackupDetailsNotFoundException
  Inherits BackupDetailsException
  Private m_Condition As String

  Public ReadOnly Property FailedCondition() As String
    Get
      ' If the caller gave no detail, the placeholder comes back, so the result is never empty.
      If m_Condition = "" Then
        Return "Condition not specified in the exception"
      Else
        Return m_Condition
      End If
    End Get
  End Property

  ''' <summary>
  ''' Example: New(Nothing) gives Message "BackupDetails Not Found" and FailedCondition "Condition
  ''' not specified in the exception".
  ''' </summary>
  Public Sub New(ByVal BackupDetailsCondition As String)
    MyBase.New("BackupDetails Not Found")
    m_Condition = BackupDetailsCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BackupDetails. Read OverflowCondition, not FailedCondition, for the detail.
''' </summary>
<Serializable()> Public Class BackupDetailsOverflowException
  Inherits BackupDetailsException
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
  ''' Every BackupDetailsOverflowException gets the same literal here, whatever condition it
  ''' carries.
  ''' </summary>
  Public Sub New(ByVal BackupDetailsCondition As String)
    MyBase.New("BackupDetails Overflow")
    m_Condition = BackupDetailsCondition
  End Sub
End Class

''' <summary>
''' Takes no arguments, so the throw site cannot attach any detail.
''' </summary>
<Serializable()> Public Class NoCurrentBackupDetailsException
  Inherits BackupDetailsException
  Public Sub New()
    MyBase.New("No Current BackupDetails")
  End Sub
End Class
#End Region

#Region " BackupScheduler "

''' <summary>
''' Base of the BackupScheduler errors. The message is passed on unchanged.
''' </summary>
<Serializable()> Public Class BackupSchedulerException
  Inherits DShopaidException
  ''' <summary>
  ''' Any text given here becomes the Message passed to DShopaidException.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BackupScheduler. The condition can be read only through FailedCondition.
''' </summary>
<Serializable()> Public Class BackupSchedulerNotFoundException
  Inherits BackupSchedulerException
  Private m_Condition As String

  Public ReadOnly Property FailedCondition() As String
    Get
      ' The same fallback rule as the other types, so code that formats these conditions needs no
      ' special case for BackupScheduler.
      If m_Condition = "" Then
        Return "Condition not specified in the exception"
      Else
        Return m_Condition
      End If
    End Get
  End Property

  ''' <summary>
  ''' Example: New("Job 3") gives FailedCondition "Job 3" and Message "BackupScheduler Not Found".
  ''' </summary>
  Public Sub New(ByVal BackupSchedulerCondition As String)
    MyBase.New("BackupScheduler Not Found")
    m_Condition = BackupSchedulerCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BackupScheduler, exposing OverflowCondition.
''' </summary>
<Serializable()> Public Class BackupSchedulerOverflowException
  Inherits BackupSchedulerException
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
  ''' The condition is stored only after the fixed Message has gone to the base.
  ''' </summary>
  Public Sub New(ByVal BackupSchedulerCondition As String)
    MyBase.New("BackupScheduler Overflow")
    m_Condition = BackupSchedulerCondition
  End Sub
End Class

''' <summary>
''' Message is always "No Current BackupScheduler"; this type holds no condition.
''' </summary>
<Serializable()> Public Class NoCurrentBackupSchedulerException
  Inherits BackupSchedulerException
  Public Sub New()
    MyBase.New("No Current BackupScheduler")
  End Sub
End Class
#End Region

#Region " BankChallanPrintInfo "

''' <summary>
''' Base of the BankChallanPrintInfo errors. It is a separate type from BankException, so a Catch
''' on either one does not take the other.
''' </summary>
<Serializable()> Public Class BankChallanPrintInfoException
  Inherits DShopaidException
  ''' <summary>
  ''' The message is forwarded unchanged. All three BankChallanPrintInfo kinds below call through
  ''' here.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Pairs the fixed Message "BankChallanPrintInfo Not Found" with the caller's condition.
''' </summary>
<Serializable()> Public Class BankChallanPrintInfoNotFoundException
  Inherits BankChallanPrintInfoException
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
  ''' Example: New("Challan 41") gives FailedCondition "Challan 41". The Message text is the same
  ''' for all instances.
  ''' </summary>
  Public Sub New(ByVal BankChallanPrintInfoCondition As String)
    MyBase.New("BankChallanPrintInfo Not Found")
    m_Condition = BankChallanPrintInfoCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BankChallanPrintInfo. Its detail is in OverflowCondition.
''' </summary>
<Serializable()> Public Class BankChallanPrintInfoOverflowException
  Inherits BankChallanPrintInfoException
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

  Public Sub New(ByVal BankChallanPrintInfoCondition As String)
    MyBase.New("BankChallanPrintInfo Overflow")
    m_Condition = BankChallanPrintInfoCondition
  End Sub
End Class

''' <summary>
''' Has no condition, so Message "No Current BankChallanPrintInfo" is the only information it adds.
''' </summary>
<Serializable()> Public Class NoCurrentBankChallanPrintInfoException
  Inherits BankChallanPrintInfoException
  Public Sub New()
    MyBase.New("No Current BankChallanPrintInfo")
  End Sub
End Class
#End Region

#Region " Bank "

''' <summary>
''' Base of the Bank errors. It inherits DShopaidException directly, as CBankException does, so a
''' Catch on one never takes the other.
''' </summary>
<Serializable()> Public Class BankException
  Inherits DShopaidException
  ''' <summary>
  ''' The argument becomes the Message as it is.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for Bank. A text check such as Message.Contains("Bank Not Found") would also
''' match "CBank Not Found" from CBankNotFoundException, so test the type instead.
''' </summary>
<Serializable()> Public Class BankNotFoundException
  Inherits BankException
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
  ''' Any string is stored, including Nothing, which reads back as the placeholder.
  ''' </summary>
  Public Sub New(ByVal BankCondition As String)
    ' Every BankNotFoundException has this same Message. Read FailedCondition for the detail.
    MyBase.New("Bank Not Found")
    m_Condition = BankCondition
  End Sub
End Class

''' <summary>
''' Overflow case for Bank. Message.EndsWith("Bank Overflow") is also true for "CBank Overflow", so
''' compare the type, not the text.
''' </summary>
<Serializable()> Public Class BankOverflowException
  Inherits BankException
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
  ''' Example: New("Limit 2") gives OverflowCondition "Limit 2" and Message "Bank Overflow".
  ''' </summary>
  Public Sub New(ByVal BankCondition As String)
    MyBase.New("Bank Overflow")
    m_Condition = BankCondition
  End Sub
End Class

''' <summary>
''' Takes no arguments; every instance has Message "No Current Bank".
''' </summary>
<Serializable()> Public Class NoCurrentBankException
  Inherits BankException
  Public Sub New()
    MyBase.New("No Current Bank")
  End Sub
End Class
#End Region

#Region " Barcode "

''' <summary>
''' Base of the Barcode errors. All three subclasses derive from it.
''' </summary>
<Serializable()> Public Class BarcodeException
  Inherits DShopaidException
  ''' <summary>
  ''' Text from callers and from the subclasses reaches DShopaidException unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for Barcode. The condition is kept apart from the fixed Message "Barcode Not
''' Found".
''' </summary>
<Serializable()> Public Class BarcodeNotFoundException
  Inherits BarcodeException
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
  ''' Example: New("8901234") gives FailedCondition "8901234". New("") gives the placeholder
  ''' instead.
  ''' </summary>
  Public Sub New(ByVal BarcodeCondition As String)
    MyBase.New("Barcode Not Found")
    m_Condition = BarcodeCondition
  End Sub
End Class

''' <summary>
''' Overflow case for Barcode. Read OverflowCondition for the detail.
''' </summary>
<Serializable()> Public Class BarcodeOverflowException
  Inherits BarcodeException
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

  Public Sub New(ByVal BarcodeCondition As String)
    MyBase.New("Barcode Overflow")
    m_Condition = BarcodeCondition
  End Sub
End Class

''' <summary>
''' Carries only the fixed Message "No Current Barcode".
''' </summary>
<Serializable()> Public Class NoCurrentBarcodeException
  Inherits BarcodeException
  Public Sub New()
    MyBase.New("No Current Barcode")
  End Sub
End Class
#End Region

#Region " BatchAttribute "

''' <summary>
''' Base of the BatchAttribute errors. It is unrelated by inheritance to
''' BatchAttributeValueException and BatchException.
''' </summary>
<Serializable()> Public Class BatchAttributeException
  Inherits DShopaidException
  ''' <summary>
  ''' The message is forwarded as given.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BatchAttribute, with the condition read through FailedCondition.
''' </summary>
<Serializable()> Public Class BatchAttributeNotFoundException
  Inherits BatchAttributeException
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
  ''' Example: New("Attr 9") gives Message "BatchAttribute Not Found", a string that does not
  ''' contain "Batch Not Found", so text checks on the two do not collide.
  ''' </summary>
  Public Sub New(ByVal BatchAttributeCondition As String)
    MyBase.New("BatchAttribute Not Found")
    m_Condition = BatchAttributeCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BatchAttribute. Its detail is in OverflowCondition.
''' </summary>
<Serializable()> Public Class BatchAttributeOverflowException
  Inherits BatchAttributeException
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

  Public Sub New(ByVal BatchAttributeCondition As String)
    MyBase.New("BatchAttribute Overflow")
    m_Condition = BatchAttributeCondition
  End Sub
End Class

''' <summary>
''' Has no condition; Message is "No Current BatchAttribute".
''' </summary>
<Serializable()> Public Class NoCurrentBatchAttributeException
  Inherits BatchAttributeException
  Public Sub New()
    MyBase.New("No Current BatchAttribute")
  End Sub
End Class
#End Region

#Region " BatchAttributeValue "

''' <summary>
''' Base of the BatchAttributeValue errors. A Catch on BatchAttributeException does not take
''' these.
''' </summary>
<Serializable()> Public Class BatchAttributeValueException
  Inherits DShopaidException
  ''' <summary>
  ''' Passes the message on with nothing added.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BatchAttributeValue. The condition is stored once and read through
''' FailedCondition.
''' </summary>
<Serializable()> Public Class BatchAttributeValueNotFoundException
  Inherits BatchAttributeValueException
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
  ''' Example: New(Nothing) gives Message "BatchAttributeValue Not Found" and the placeholder
  ''' condition.
  ''' </summary>
  Public Sub New(ByVal BatchAttributeValueCondition As String)
    MyBase.New("BatchAttributeValue Not Found")
    m_Condition = BatchAttributeValueCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BatchAttributeValue, exposing OverflowCondition.
''' </summary>
<Serializable()> Public Class BatchAttributeValueOverflowException
  Inherits BatchAttributeValueException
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

  Public Sub New(ByVal BatchAttributeValueCondition As String)
    MyBase.New("BatchAttributeValue Overflow")
    m_Condition = BatchAttributeValueCondition
  End Sub
End Class

''' <summary>
''' Has no condition; Message is "No Current BatchAttributeValue".
''' </summary>
<Serializable()> Public Class NoCurrentBatchAttributeValueException
  Inherits BatchAttributeValueException
  Public Sub New()
    MyBase.New("No Current BatchAttributeValue")
  End Sub
End Class
#End Region

#Region " Batch "

''' <summary>
''' Base of the Batch errors. It does not cover the BatchAttribute or BatchReleasedInformation
''' types, which have their own bases.
''' </summary>
<Serializable()> Public Class BatchException
  Inherits DShopaidException
  ''' <summary>
  ''' The text is forwarded unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for Batch. The caller's detail goes to FailedCondition, never into Message.
''' </summary>
<Serializable()> Public Class BatchNotFoundException
  Inherits BatchException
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
  ''' Example: New("Lot B-7") gives FailedCondition "Lot B-7" and Message "Batch Not Found".
  ''' </summary>
  Public Sub New(ByVal BatchCondition As String)
    MyBase.New("Batch Not Found")
    m_Condition = BatchCondition
  End Sub
End Class

''' <summary>
''' Overflow case for Batch, with the detail in OverflowCondition.
''' </summary>
<Serializable()> Public Class BatchOverflowException
  Inherits BatchException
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

  Public Sub New(ByVal BatchCondition As String)
    MyBase.New("Batch Overflow")
    m_Condition = BatchCondition
  End Sub
End Class

''' <summary>
''' Takes no arguments; Message is "No Current Batch".
''' </summary>
<Serializable()> Public Class NoCurrentBatchException
  Inherits BatchException
  Public Sub New()
    MyBase.New("No Current Batch")
  End Sub
End Class
#End Region

#Region " BatchReleasedInformation "

''' <summary>
''' Base of the BatchReleasedInformation errors. It derives from DShopaidException, not from
''' BatchException.
''' </summary>
<Serializable()> Public Class BatchReleasedInformationException
  Inherits DShopaidException
  ''' <summary>
  ''' The message is passed up unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BatchReleasedInformation. Its condition is read through FailedCondition.
''' </summary>
<Serializable()> Public Class BatchReleasedInformationNotFoundException
  Inherits BatchReleasedInformationException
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
  ''' Example: New("") gives Message "BatchReleasedInformation Not Found" and the placeholder
  ''' condition.
  ''' </summary>
  Public Sub New(ByVal BatchReleasedInformationCondition As String)
    MyBase.New("BatchReleasedInformation Not Found")
    m_Condition = BatchReleasedInformationCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BatchReleasedInformation, exposing OverflowCondition.
''' </summary>
<Serializable()> Public Class BatchReleasedInformationOverflowException
  Inherits BatchReleasedInformationException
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

  Public Sub New(ByVal BatchReleasedInformationCondition As String)
    MyBase.New("BatchReleasedInformation Overflow")
    m_Condition = BatchReleasedInformationCondition
  End Sub
End Class

''' <summary>
''' Has no condition; Message is "No Current BatchReleasedInformation".
''' </summary>
<Serializable()> Public Class NoCurrentBatchReleasedInformationException
  Inherits BatchReleasedInformationException
  Public Sub New()
    MyBase.New("No Current BatchReleasedInformation")
  End Sub
End Class
#End Region

#Region " BillBasedOrderDetail "

''' <summary>
''' Base of the BillBasedOrderDetail errors. It is a separate hierarchy from
''' BillbasedOrderProductException.
''' </summary>
<Serializable()> Public Class BillBasedOrderDetailException
  Inherits DShopaidException
  ''' <summary>
  ''' Forwards the text as given.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BillBasedOrderDetail, with the condition in FailedCondition.
''' </summary>
<Serializable()> Public Class BillBasedOrderDetailNotFoundException
  Inherits BillBasedOrderDetailException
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

  Public Sub New(ByVal BillBasedOrderDetailCondition As String)
    MyBase.New("BillBasedOrderDetail Not Found")
    m_Condition = BillBasedOrderDetailCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BillBasedOrderDetail. Its detail is in OverflowCondition.
''' </summary>
<Serializable()> Public Class BillBasedOrderDetailOverflowException
  Inherits BillBasedOrderDetailException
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

  Public Sub New(ByVal BillBasedOrderDetailCondition As String)
    MyBase.New("BillBasedOrderDetail Overflow")
    m_Condition = BillBasedOrderDetailCondition
  End Sub
End Class

''' <summary>
''' Has no condition; Message is "No Current BillBasedOrderDetail".
''' </summary>
<Serializable()> Public Class NoCurrentBillBasedOrderDetailException
  Inherits BillBasedOrderDetailException
  Public Sub New()
    MyBase.New("No Current BillBasedOrderDetail")
  End Sub
End Class
#End Region

#Region " BillbasedOrderProduct "

''' <summary>
''' Base of the BillbasedOrderProduct errors. Use the name as spelled here, with a lower-case
''' "based".
''' </summary>
<Serializable()> Public Class BillbasedOrderProductException
  Inherits DShopaidException
  ''' <summary>
  ''' The message is passed on unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BillbasedOrderProduct. Its Message literal keeps the lower-case "based".
''' </summary>
<Serializable()> Public Class BillbasedOrderProductNotFoundException
  Inherits BillbasedOrderProductException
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
  ''' Example: New(Nothing) gives the placeholder from FailedCondition.
  ''' </summary>
  Public Sub New(ByVal BillbasedOrderProductCondition As String)
    MyBase.New("BillbasedOrderProduct Not Found")
    m_Condition = BillbasedOrderProductCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BillbasedOrderProduct, with the detail in OverflowCondition.
''' </summary>
<Serializable()> Public Class BillbasedOrderProductOverflowException
  Inherits BillbasedOrderProductException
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

  Public Sub New(ByVal BillbasedOrderProductCondition As String)
    MyBase.New("BillbasedOrderProduct Overflow")
    m_Condition = BillbasedOrderProductCondition
  End Sub
End Class

''' <summary>
''' Takes no arguments; Message is "No Current BillbasedOrderProduct".
''' </summary>
<Serializable()> Public Class NoCurrentBillbasedOrderProductException
  Inherits BillbasedOrderProductException
  Public Sub New()
    MyBase.New("No Current BillbasedOrderProduct")
  End Sub
End Class
#End Region

#Region " BillLog "

''' <summary>
''' Base of the BillLog errors. It takes any message text.
''' </summary>
<Serializable()> Public Class BillLogException
  Inherits DShopaidException
  ''' <summary>
  ''' The argument becomes the Message as it is.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BillLog. The condition is read through FailedCondition.
''' </summary>
<Serializable()> Public Class BillLogNotFoundException
  Inherits BillLogException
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
  ''' Example: New("Log 88") gives FailedCondition "Log 88" and Message "BillLog Not Found".
  ''' </summary>
  Public Sub New(ByVal BillLogCondition As String)
    MyBase.New("BillLog Not Found")
    m_Condition = BillLogCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BillLog, exposing OverflowCondition.
''' </summary>
<Serializable()> Public Class BillLogOverflowException
  Inherits BillLogException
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

  Public Sub New(ByVal BillLogCondition As String)
    MyBase.New("BillLog Overflow")
    m_Condition = BillLogCondition
  End Sub
End Class

''' <summary>
''' Has no condition; Message is "No Current BillLog".
''' </summary>
<Serializable()> Public Class NoCurrentBillLogException
  Inherits BillLogException
  Public Sub New()
    MyBase.New("No Current BillLog")
  End Sub
End Class
#End Region

#Region " BillPayment "

''' <summary>
''' Base of the BillPayment errors. Catch the subclasses first if the condition is needed.
''' </summary>
<Serializable()> Public Class BillPaymentException
  Inherits DShopaidException
  ''' <summary>
  ''' Forwards the text unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BillPayment. Its detail goes to FailedCondition.
''' </summary>
<Serializable()> Public Class BillPaymentNotFoundException
  Inherits BillPaymentException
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
  ''' Example: New("") gives Message "BillPayment Not Found" and the placeholder condition.
  ''' </summary>
  Public Sub New(ByVal BillPaymentCondition As String)
    MyBase.New("BillPayment Not Found")
    m_Condition = BillPaymentCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BillPayment, with the detail in OverflowCondition.
''' </summary>
<Serializable()> Public Class BillPaymentOverflowException
  Inherits BillPaymentException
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

  Public Sub New(ByVal BillPaymentCondition As String)
    MyBase.New("BillPayment Overflow")
    m_Condition = BillPaymentCondition
  End Sub
End Class

''' <summary>
''' Takes no arguments; Message is "No Current BillPayment".
''' </summary>
<Serializable()> Public Class NoCurrentBillPaymentException
  Inherits BillPaymentException
  Public Sub New()
    MyBase.New("No Current BillPayment")
  End Sub
End Class
#End Region

#Region " BrandMaster "

''' <summary>
''' Base of the BrandMaster errors. All three kinds below derive from it.
''' </summary>
<Serializable()> Public Class BrandMasterException
  Inherits DShopaidException
  ''' <summary>
  ''' The message is passed up unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for BrandMaster, with the condition in FailedCondition.
''' </summary>
<Serializable()> Public Class BrandMasterNotFoundException
  Inherits BrandMasterException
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
  ''' Example: New("Brand 4") gives FailedCondition "Brand 4".
  ''' </summary>
  Public Sub New(ByVal BrandMasterCondition As String)
    MyBase.New("BrandMaster Not Found")
    m_Condition = BrandMasterCondition
  End Sub
End Class

''' <summary>
''' Overflow case for BrandMaster. Its detail is in OverflowCondition.
''' </summary>
<Serializable()> Public Class BrandMasterOverflowException
  Inherits BrandMasterException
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

  Public Sub New(ByVal BrandMasterCondition As String)
    MyBase.New("BrandMaster Overflow")
    m_Condition = BrandMasterCondition
  End Sub
End Class

''' <summary>
''' Has no condition; Message is "No Current BrandMaster".
''' </summary>
<Serializable()> Public Class NoCurrentBrandMasterException
  Inherits BrandMasterException
  Public Sub New()
    MyBase.New("No Current BrandMaster")
  End Sub
End Class
#End Region

#Region " CardType "

''' <summary>
''' Base of the CardType errors. The message is passed on unchanged.
''' </summary>
<Serializable()> Public Class CardTypeException
  Inherits DShopaidException
  ''' <summary>
  ''' Forwards the text as given.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for CardType, with the condition read through FailedCondition.
''' </summary>
<Serializable()> Public Class CardTypeNotFoundException
  Inherits CardTypeException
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
  ''' Example: New(Nothing) gives Message "CardType Not Found" and the placeholder condition.
  ''' </summary>
  Public Sub New(ByVal CardTypeCondition As String)
    MyBase.New("CardType Not Found")
    m_Condition = CardTypeCondition
  End Sub
End Class

''' <summary>
''' Overflow case for CardType, exposing OverflowCondition.
''' </summary>
<Serializable()> Public Class CardTypeOverflowException
  Inherits CardTypeException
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

  Public Sub New(ByVal CardTypeCondition As String)
    MyBase.New("CardType Overflow")
    m_Condition = CardTypeCondition
  End Sub
End Class

''' <summary>
''' Takes no arguments; Message is "No Current CardType".
''' </summary>
<Serializable()> Public Class NoCurrentCardTypeException
  Inherits CardTypeException
  Public Sub New()
    MyBase.New("No Current CardType")
  End Sub
End Class
#End Region

#Region " CategoryMaster "

''' <summary>
''' Base of the CategoryMaster errors. A Catch on it takes all three kinds below.
''' </summary>
<Serializable()> Public Class CategoryMasterException
  Inherits DShopaidException
  ''' <summary>
  ''' The message is passed on unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for CategoryMaster, with the condition in FailedCondition.
''' </summary>
<Serializable()> Public Class CategoryMasterNotFoundException
  Inherits CategoryMasterException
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
  ''' Example: New("Cat 12") gives FailedCondition "Cat 12" and Message "CategoryMaster Not Found".
  ''' </summary>
  Public Sub New(ByVal CategoryMasterCondition As String)
    MyBase.New("CategoryMaster Not Found")
    m_Condition = CategoryMasterCondition
  End Sub
End Class

''' <summary>
''' Overflow case for CategoryMaster. Its detail is in OverflowCondition.
''' </summary>
<Serializable()> Public Class CategoryMasterOverflowException
  Inherits CategoryMasterException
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

  Public Sub New(ByVal CategoryMasterCondition As String)
    MyBase.New("CategoryMaster Overflow")
    m_Condition = CategoryMasterCondition
  End Sub
End Class

''' <summary>
''' Has no condition; Message is "No Current CategoryMaster".
''' </summary>
<Serializable()> Public Class NoCurrentCategoryMasterException
  Inherits CategoryMasterException
  Public Sub New()
    MyBase.New("No Current CategoryMaster")
  End Sub
End Class
#End Region

#Region " CBank "

''' <summary>
''' Base of the CBank errors. It inherits DShopaidException directly, not BankException.
''' </summary>
<Serializable()> Public Class CBankException
  Inherits DShopaidException
  ''' <summary>
  ''' The argument becomes the Message as it is.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for CBank. Its Message "CBank Not Found" contains "Bank Not Found", so tell it
''' apart from BankNotFoundException by type.
''' </summary>
<Serializable()> Public Class CBankNotFoundException
  Inherits CBankException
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
  ''' Example: New("Branch 2") gives FailedCondition "Branch 2".
  ''' </summary>
  Public Sub New(ByVal CBankCondition As String)
    MyBase.New("CBank Not Found")
    m_Condition = CBankCondition
  End Sub
End Class

''' <summary>
''' Overflow case for CBank, with the detail in OverflowCondition.
''' </summary>
<Serializable()> Public Class CBankOverflowException
  Inherits CBankException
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

  Public Sub New(ByVal CBankCondition As String)
    MyBase.New("CBank Overflow")
    m_Condition = CBankCondition
  End Sub
End Class

''' <summary>
''' Takes no arguments; Message is "No Current CBank".
''' </summary>
<Serializable()> Public Class NoCurrentCBankException
  Inherits CBankException
  Public Sub New()
    MyBase.New("No Current CBank")
  End Sub
End Class
#End Region

#Region " CCheque "

''' <summary>
''' Base of the CCheque errors. Catch the specific subclasses before this one.
''' </summary>
<Serializable()> Public Class CChequeException
  Inherits DShopaidException
  ''' <summary>
  ''' Forwards the text unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

''' <summary>
''' Not-found case for CCheque, with the condition read through FailedCondition.
''' </summary>
<Serializable()> Public Class CChequeNotFoundException
  Inherits CChequeException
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
  ''' Example: New("") gives Message "CCheque Not Found" and the placeholder condition.
  ''' </summary>
  Public Sub New(ByVal CChequeCondition As String)
    MyBase.New("CCheque Not Found")
    m_Condition = CChequeCondition
  End Sub
End Class

''' <summary>
''' Overflow case for CCheque. Its detail is in OverflowCondition.
''' </summary>
<Serializable()> Public Class CChequeOverflowException
  Inherits CChequeException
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

  Public Sub New(ByVal CChequeCondition As String)
    MyBase.New("CCheque Overflow")
    m_Condition = CChequeCondition
  End Sub
End Class

''' <summary>
''' Has no condition; Message is "No Current CCheque".
''' </summary>
<Serializable()> Public Class NoCurrentCChequeException
  Inherits CChequeException
  Public Sub New()
    MyBase.New("No Current CCheque")
  End Sub
End Class
#End Region

#Region " CCreditDebitNote "

''' <summary>
''' Base of the CCreditDebitNote errors. Only the not-found type below derives from it.
''' </summary>
<Serializable()> Public Class CCreditDebitNoteException
  Inherits DShopaidException
  ''' <summary>
  ''' The message is passed up unchanged.
  ''' </summary>
  Public Sub New(ByVal Message As String)
    MyBase.New(Message)
  End Sub
End Class

<Serializable()> Public Class CCreditDebitNoteNotFoundException
  Inherits CCreditDebitNoteException
  ''' <summary>
  ''' Private and written only by New below, so FailedCondition is the only way to read it.
  ''' </summary>
  Private m_Condition As String

  Public ReadOnly Property FailedCondition() As String
    Get
      ' Nothing and "" both return the placeholder text, as in every other not-found type.
      If m_Condition = "" Then
        Return "Condition not specified in the exception"
      Else
        Return m_Condition
      End If
    End Get
  End Property

  ''' <summary>
  ''' Accepts any string; Nothing and "" later read back as the placeholder.
  ''' </summary>
  Public Sub New(ByVal CCreditDebitNoteCondition As String)
    ' The fixed Message is "CCreditDebitNote Not Found". The condition is reachable only through
    ' FailedCondition.
    MyBase.New("CCreditDebitNote Not Found")
    ' Example: New("Note 30") gives FailedCondition "Note 30". The Message is the same for all
    ' instances.
    m_Condition = CCreditDebitNoteCondition
  End Sub
End Class

#End Region
