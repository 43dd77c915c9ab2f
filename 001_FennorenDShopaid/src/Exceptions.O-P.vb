''' <summary>
''' Defines the exception types thrown for a series of entities, grouped into families. Each family
''' has a base class that derives from DShopaidException and passes on whatever message its caller
''' supplies. The leaves beneath a base take one of three forms. A parameterless "no current"
''' exception carries fixed text. A "not found" or "overflow" exception also fixes its message and
''' keeps the caller's condition string in a private field. That condition is read back through
''' FailedCondition or OverflowCondition, which return a fallback sentence when nothing usable was
''' given. No state is shared between instances or families, and the only order needed is
''' construction before reading.
''' </summary>
<Serializable()> _
   Public Class OptionGroupOverflowException
   Inherits OptionGroupException

   ''' <summary>
   ''' The condition is stored verbatim and nothing trims it, so a single space " " is kept and
   ''' later returned, because it does not equal "".
   ''' </summary>
   Public Sub New(ByVal OptionGroupCondition As String)
      ' The message ignores the argument. Two overflows with different conditions therefore share
      ' identical Message text and differ only through OverflowCondition.
      MyBase.New("OptionGroup Overflow")
      ' This assignment runs after the base constructor has returned, so the condition never
      ' reaches the base class or its Message.
      m_Condition = OptionGroupCondition
   End Sub

   ''' <summary>
   ''' Holds Nothing until the constructor assigns it, and nothing reassigns it afterwards, which is
   ''' what lets the property below be read-only.
   ''' </summary>
   Private m_Condition As String
   ''' <summary>
   ''' A handler that holds only a base-class reference must cast to OptionGroupOverflowException
   ''' before it can read this.
   ''' </summary>
   Public ReadOnly Property OverflowCondition() As String
      Get
         ' VB string comparison treats Nothing as "", so New OptionGroupOverflowException(Nothing)
         ' and New OptionGroupOverflowException("") both fall through to the fallback text.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            ' A handler cannot tell a missing condition from a caller who passed exactly this
            ' sentence as the condition.
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
''' <summary>
''' Declared before its own base class. VB resolves Inherits regardless of declaration order within
''' the file, so reordering these classes changes nothing.
''' </summary>
<Serializable()> _
   Public Class NoCurrentOptionParameterException
   Inherits OptionParameterException

   ''' <summary>
   ''' Takes no argument, so no condition travels with this exception; a handler gets only the type
   ''' and the fixed message.
   ''' </summary>
   Public Sub New()
      MyBase.New("No Current OptionParameter")
   End Sub

End Class
''' <summary>
''' Root of the OptionParameter family. A Catch for this type also catches the no-current, not-found
''' and overflow variants, and a Catch for DShopaidException catches this and every sibling family
''' that inherits it directly.
''' </summary>
<Serializable()> _
   Public Class OptionParameterException
   Inherits DShopaidException

   ''' <summary>
   ''' Unlike the leaves, this constructor forwards the caller's message unchanged, so throwing the
   ''' base directly allows custom text.
   ''' </summary>
   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class OptionParameterNotFoundException
   Inherits OptionParameterException

   ''' <summary>
   ''' The argument describes the lookup that failed. It reaches callers only through
   ''' FailedCondition and never appears in Message.
   ''' </summary>
   Public Sub New(ByVal OptionParameterCondition As String)
      MyBase.New("OptionParameter Not Found")
      m_Condition = OptionParameterCondition
   End Sub

   ''' <summary>
   ''' Each leaf declares its own private copy of this field, so the not-found and overflow classes
   ''' share no storage even within one family.
   ''' </summary>
   Private m_Condition As String
   ''' <summary>
   ''' The not-found variants name this property FailedCondition and the overflow variants name it
   ''' OverflowCondition. Code reading the condition must know which leaf it caught.
   ''' </summary>
   Public ReadOnly Property FailedCondition() As String
      Get
         ' Example: a condition of "Id = 5" comes back as "Id = 5", while Nothing or "" yields the
         ' fallback sentence.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
<Serializable()> _
   Public Class OptionParameterOverflowException
   Inherits OptionParameterException

   ''' <summary>
   ''' Same contract as the not-found constructor in this family: the fixed text goes to the base
   ''' and the argument is kept separately.
   ''' </summary>
   Public Sub New(ByVal OptionParameterCondition As String)
      MyBase.New("OptionParameter Overflow")
      m_Condition = OptionParameterCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property OverflowCondition() As String
      Get
         ' Only an empty or Nothing argument triggers the fallback; any other text, including
         ' whitespace, passes through untouched.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
''' <summary>
''' Every throw produces the same message, so only the stack trace distinguishes one throw site from
''' another.
''' </summary>
<Serializable()> _
   Public Class NoCurrentOutboxMessageException
   Inherits OutboxMessageException

   Public Sub New()
      MyBase.New("No Current OutboxMessage")
   End Sub

End Class
''' <summary>
''' Common base for the OutboxMessage variants; catching it covers all three without listing them.
''' </summary>
<Serializable()> _
   Public Class OutboxMessageException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class OutboxMessageNotFoundException
   Inherits OutboxMessageException

   ''' <summary>
   ''' Construction cannot fail on the argument: Nothing is accepted and stored, and the getter
   ''' substitutes text later.
   ''' </summary>
   Public Sub New(ByVal OutboxMessageCondition As String)
      MyBase.New("OutboxMessage Not Found")
      m_Condition = OutboxMessageCondition
   End Sub

   Private m_Condition As String
   ''' <summary>
   ''' Read-only and computed on each access; the stored value is never replaced by the fallback, so
   ''' m_Condition itself stays Nothing or "".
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
End Class
<Serializable()> _
   Public Class OutboxMessageOverflowException
   Inherits OutboxMessageException

   ''' <summary>
   ''' The overflow variant shares the OutboxMessage base with the not-found variant, so a handler
   ''' catching the base must test the concrete type to choose which property to read.
   ''' </summary>
   Public Sub New(ByVal OutboxMessageCondition As String)
      MyBase.New("OutboxMessage Overflow")
      m_Condition = OutboxMessageCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property OverflowCondition() As String
      Get
         ' The check compares against the empty string using VB's ordinal-free equality on
         ' strings, with Nothing counting as empty.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
''' <summary>
''' Parameterless like the other no-current classes; it has no fields of its own.
''' </summary>
<Serializable()> _
   Public Class NoCurrentOutletException
   Inherits OutletException

   Public Sub New()
      MyBase.New("No Current Outlet")
   End Sub

End Class
''' <summary>
''' Both the Outlet leaves and any direct throw of this type funnel through this single-argument
''' constructor.
''' </summary>
<Serializable()> _
   Public Class OutletException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class OutletNotFoundException
   Inherits OutletException

   ''' <summary>
   ''' The message passed upward is a constant, so localising or varying it would require changing
   ''' the class, not the caller.
   ''' </summary>
   Public Sub New(ByVal OutletCondition As String)
      MyBase.New("Outlet Not Found")
      m_Condition = OutletCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property FailedCondition() As String
      Get
         ' Example: New OutletNotFoundException("") reports the fallback sentence from
         ' FailedCondition, and Message is still the fixed not-found text.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
<Serializable()> _
   Public Class OutletOverflowException
   Inherits OutletException

   ''' <summary>
   ''' Keeps the overflow condition exactly as the thrower described it, with no formatting applied.
   ''' </summary>
   Public Sub New(ByVal OutletCondition As String)
      MyBase.New("Outlet Overflow")
      m_Condition = OutletCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property OverflowCondition() As String
      Get
         ' Returns the same string instance that was passed in, not a copy, because strings are
         ' immutable and the field is returned directly.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
''' <summary>
''' Thrown when no current Packing exists; it carries no extra data beyond the inherited members.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPackingException
   Inherits PackingException

   Public Sub New()
      MyBase.New("No Current Packing")
   End Sub

End Class
''' <summary>
''' Root of the Packing family and the point where its message meets DShopaidException.
''' </summary>
<Serializable()> _
   Public Class PackingException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PackingNotFoundException
   Inherits PackingException

   ''' <summary>
   ''' The field assignment follows MyBase.New because VB requires the base constructor call to be
   ''' the first statement.
   ''' </summary>
   Public Sub New(ByVal PackingCondition As String)
      MyBase.New("Packing Not Found")
      m_Condition = PackingCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property FailedCondition() As String
      Get
         ' Both Nothing and "" count as "not specified" here; any non-empty value, even one of
         ' only spaces, counts as specified.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
<Serializable()> _
   Public Class PackingOverflowException
   Inherits PackingException

   ''' <summary>
   ''' The Packing overflow condition is held separately from Message, so logging only Message loses
   ''' it.
   ''' </summary>
   Public Sub New(ByVal PackingCondition As String)
      MyBase.New("Packing Overflow")
      m_Condition = PackingCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property OverflowCondition() As String
      Get
         ' The fallback path never writes back to m_Condition; repeated reads of an unspecified
         ' condition each return the literal again.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
''' <summary>
''' No-current variant for PasswordHistory, with a message that is constant across all instances.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPasswordHistoryException
   Inherits PasswordHistoryException

   Public Sub New()
      MyBase.New("No Current PasswordHistory")
   End Sub

End Class
''' <summary>
''' Catching this type handles every PasswordHistory variant in one clause.
''' </summary>
<Serializable()> _
   Public Class PasswordHistoryException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PasswordHistoryNotFoundException
   Inherits PasswordHistoryException

   ''' <summary>
   ''' A not-found throw for PasswordHistory records the failed condition and a fixed message, and
   ''' nothing else.
   ''' </summary>
   Public Sub New(ByVal PasswordHistoryCondition As String)
      MyBase.New("PasswordHistory Not Found")
      m_Condition = PasswordHistoryCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property FailedCondition() As String
      Get
         ' Example: for "UserId = 12" the getter returns "UserId = 12"; for Nothing it returns the
         ' fallback sentence.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
<Serializable()> _
   Public Class PasswordHistoryOverflowException
   Inherits PasswordHistoryException

   ''' <summary>
   ''' As with the other overflow constructors, the caller's text is optional in effect, since
   ''' Nothing is tolerated.
   ''' </summary>
   Public Sub New(ByVal PasswordHistoryCondition As String)
      MyBase.New("PasswordHistory Overflow")
      m_Condition = PasswordHistoryCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property OverflowCondition() As String
      Get
         ' Same empty test as the not-found sibling, so both PasswordHistory leaves report a
         ' missing condition identically.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
''' <summary>
''' Parameterless no-current exception for PCBatch.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPCBatchException
   Inherits PCBatchException

   Public Sub New()
      MyBase.New("No Current PCBatch")
   End Sub

End Class
''' <summary>
''' Base for the PCBatch family; it passes whatever message it receives straight to
''' DShopaidException.
''' </summary>
<Serializable()> _
   Public Class PCBatchException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PCBatchNotFoundException
   Inherits PCBatchException

   ''' <summary>
   ''' Records which PCBatch lookup failed without placing it in Message.
   ''' </summary>
   Public Sub New(ByVal PCBatchCondition As String)
      MyBase.New("PCBatch Not Found")
      m_Condition = PCBatchCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property FailedCondition() As String
      Get
         ' A condition equal to "" is treated exactly like one never supplied.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
<Serializable()> _
   Public Class PCBatchOverflowException
   Inherits PCBatchException

   ''' <summary>
   ''' The PCBatch overflow constructor mirrors its not-found sibling; only the fixed text and the
   ''' property name differ.
   ''' </summary>
   Public Sub New(ByVal PCBatchCondition As String)
      MyBase.New("PCBatch Overflow")
      m_Condition = PCBatchCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PendingCCN; its message text is constant.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingCCNException
   Inherits PendingCCNException

   Public Sub New()
      MyBase.New("No Current PendingCCN")
   End Sub

End Class
''' <summary>
''' Every PendingCCN variant derives from this class, so it is the narrowest Catch that covers all
''' three.
''' </summary>
<Serializable()> _
   Public Class PendingCCNException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingCCNNotFoundException
   Inherits PendingCCNException

   ''' <summary>
   ''' The condition argument is the only per-instance data this class adds.
   ''' </summary>
   Public Sub New(ByVal PendingCCNCondition As String)
      MyBase.New("PendingCCN Not Found")
      m_Condition = PendingCCNCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property FailedCondition() As String
      Get
         ' Falls back when the stored value is Nothing or "", using VB's equal treatment of the
         ' two in string comparison.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
<Serializable()> _
   Public Class PendingCCNOverflowException
   Inherits PendingCCNException

   ''' <summary>
   ''' Overflow variant for PendingCCN, which stores its condition like the not-found variant.
   ''' </summary>
   Public Sub New(ByVal PendingCCNCondition As String)
      MyBase.New("PendingCCN Overflow")
      m_Condition = PendingCCNCondition
   End Sub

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
End Class
''' <summary>
''' Parameterless; nothing varies between instances except inherited data such as the stack trace.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingDoorDeliveryException
   Inherits PendingDoorDeliveryException

   Public Sub New()
      MyBase.New("No Current PendingDoorDelivery")
   End Sub

End Class
''' <summary>
''' Root of the PendingDoorDelivery family, with a message-forwarding constructor.
''' </summary>
<Serializable()> _
   Public Class PendingDoorDeliveryException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingDoorDeliveryNotFoundException
   Inherits PendingDoorDeliveryException

   ''' <summary>
   ''' The caller's description of the failed PendingDoorDelivery lookup is stored verbatim.
   ''' </summary>
   Public Sub New(ByVal PendingDoorDeliveryCondition As String)
      MyBase.New("PendingDoorDelivery Not Found")
      m_Condition = PendingDoorDeliveryCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property FailedCondition() As String
      Get
         ' Example: " " (one space) is returned as " ", because only an exactly empty or Nothing
         ' value triggers the fallback.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
<Serializable()> _
   Public Class PendingDoorDeliveryOverflowException
   Inherits PendingDoorDeliveryException

   ''' <summary>
   ''' Keeps the overflow condition for PendingDoorDelivery; Message remains the fixed overflow
   ''' text.
   ''' </summary>
   Public Sub New(ByVal PendingDoorDeliveryCondition As String)
      MyBase.New("PendingDoorDelivery Overflow")
      m_Condition = PendingDoorDeliveryCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PendingIndentDetails.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingIndentDetailsException
   Inherits PendingIndentDetailsException

   Public Sub New()
      MyBase.New("No Current PendingIndentDetails")
   End Sub

End Class
''' <summary>
''' Base of the PendingIndentDetails family; it adds nothing beyond forwarding the message.
''' </summary>
<Serializable()> _
   Public Class PendingIndentDetailsException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingIndentDetailsNotFoundException
   Inherits PendingIndentDetailsException

   ''' <summary>
   ''' Not-found variant for PendingIndentDetails; the condition is readable only through
   ''' FailedCondition.
   ''' </summary>
   Public Sub New(ByVal PendingIndentDetailsCondition As String)
      MyBase.New("PendingIndentDetails Not Found")
      m_Condition = PendingIndentDetailsCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingIndentDetailsOverflowException
   Inherits PendingIndentDetailsException

   ''' <summary>
   ''' Overflow variant for PendingIndentDetails, with its condition exposed as OverflowCondition.
   ''' </summary>
   Public Sub New(ByVal PendingIndentDetailsCondition As String)
      MyBase.New("PendingIndentDetails Overflow")
      m_Condition = PendingIndentDetailsCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PendingIndentHeader, separate from the PendingIndentDetails family, so
''' one Catch does not cover both.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingIndentHeaderException
   Inherits PendingIndentHeaderException

   Public Sub New()
      MyBase.New("No Current PendingIndentHeader")
   End Sub

End Class
<Serializable()> _
   Public Class PendingIndentHeaderException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingIndentHeaderNotFoundException
   Inherits PendingIndentHeaderException

   ''' <summary>
   ''' Stores the PendingIndentHeader condition string for later reading.
   ''' </summary>
   Public Sub New(ByVal PendingIndentHeaderCondition As String)
      MyBase.New("PendingIndentHeader Not Found")
      m_Condition = PendingIndentHeaderCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingIndentHeaderOverflowException
   Inherits PendingIndentHeaderException

   ''' <summary>
   ''' The overflow condition for PendingIndentHeader, kept apart from the fixed message.
   ''' </summary>
   Public Sub New(ByVal PendingIndentHeaderCondition As String)
      MyBase.New("PendingIndentHeader Overflow")
      m_Condition = PendingIndentHeaderCondition
   End Sub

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
End Class
''' <summary>
''' Parameterless no-current variant for PendingPODetail.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingPODetailException
   Inherits PendingPODetailException

   Public Sub New()
      MyBase.New("No Current PendingPODetail")
   End Sub

End Class
<Serializable()> _
   Public Class PendingPODetailException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingPODetailNotFoundException
   Inherits PendingPODetailException

   ''' <summary>
   ''' The not-found condition for PendingPODetail is stored as given.
   ''' </summary>
   Public Sub New(ByVal PendingPODetailCondition As String)
      MyBase.New("PendingPODetail Not Found")
      m_Condition = PendingPODetailCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingPODetailOverflowException
   Inherits PendingPODetailException

   ''' <summary>
   ''' Overflow variant for PendingPODetail; a Nothing argument is accepted and surfaces as the
   ''' fallback sentence.
   ''' </summary>
   Public Sub New(ByVal PendingPODetailCondition As String)
      MyBase.New("PendingPODetail Overflow")
      m_Condition = PendingPODetailCondition
   End Sub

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
End Class
''' <summary>
''' The PendingPOHeader family is distinct from the PendingPODetail family; each has its own base
''' class.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingPOHeaderException
   Inherits PendingPOHeaderException

   Public Sub New()
      MyBase.New("No Current PendingPOHeader")
   End Sub

End Class
<Serializable()> _
   Public Class PendingPOHeaderException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingPOHeaderNotFoundException
   Inherits PendingPOHeaderException

   ''' <summary>
   ''' Records the failed PendingPOHeader condition.
   ''' </summary>
   Public Sub New(ByVal PendingPOHeaderCondition As String)
      MyBase.New("PendingPOHeader Not Found")
      m_Condition = PendingPOHeaderCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingPOHeaderOverflowException
   Inherits PendingPOHeaderException

   Public Sub New(ByVal PendingPOHeaderCondition As String)
      MyBase.New("PendingPOHeader Overflow")
      m_Condition = PendingPOHeaderCondition
   End Sub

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
End Class
''' <summary>
''' The PendingPoSplitDetail classes form their own family, unrelated by inheritance to
''' PendingPODetail despite the similar name.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingPoSplitDetailException
   Inherits PendingPoSplitDetailException

   Public Sub New()
      MyBase.New("No Current PendingPoSplitDetail")
   End Sub

End Class
<Serializable()> _
   Public Class PendingPoSplitDetailException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingPoSplitDetailNotFoundException
   Inherits PendingPoSplitDetailException

   ''' <summary>
   ''' Stores the failed PendingPoSplitDetail condition verbatim.
   ''' </summary>
   Public Sub New(ByVal PendingPoSplitDetailCondition As String)
      MyBase.New("PendingPoSplitDetail Not Found")
      m_Condition = PendingPoSplitDetailCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingPoSplitDetailOverflowException
   Inherits PendingPoSplitDetailException

   Public Sub New(ByVal PendingPoSplitDetailCondition As String)
      MyBase.New("PendingPoSplitDetail Overflow")
      m_Condition = PendingPoSplitDetailCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PendingPoSplitHeader, with its own base class.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingPoSplitHeaderException
   Inherits PendingPoSplitHeaderException

   Public Sub New()
      MyBase.New("No Current PendingPoSplitHeader")
   End Sub

End Class
<Serializable()> _
   Public Class PendingPoSplitHeaderException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingPoSplitHeaderNotFoundException
   Inherits PendingPoSplitHeaderException

   ''' <summary>
   ''' The condition for a missing PendingPoSplitHeader is kept as given.
   ''' </summary>
   Public Sub New(ByVal PendingPoSplitHeaderCondition As String)
      MyBase.New("PendingPoSplitHeader Not Found")
      m_Condition = PendingPoSplitHeaderCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingPoSplitHeaderOverflowException
   Inherits PendingPoSplitHeaderException

   Public Sub New(ByVal PendingPoSplitHeaderCondition As String)
      MyBase.New("PendingPoSplitHeader Overflow")
      m_Condition = PendingPoSplitHeaderCondition
   End Sub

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
End Class
''' <summary>
''' Parameterless no-current variant for PendingProduction.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingProductionException
   Inherits PendingProductionException

   Public Sub New()
      MyBase.New("No Current PendingProduction")
   End Sub

End Class
<Serializable()> _
   Public Class PendingProductionException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingProductionNotFoundException
   Inherits PendingProductionException

   ''' <summary>
   ''' The PendingProduction lookup condition goes into the field, not into Message.
   ''' </summary>
   Public Sub New(ByVal PendingProductionCondition As String)
      MyBase.New("PendingProduction Not Found")
      m_Condition = PendingProductionCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingProductionOverflowException
   Inherits PendingProductionException

   ''' <summary>
   ''' Overflow variant for PendingProduction; reading OverflowCondition never throws, whatever was
   ''' passed in.
   ''' </summary>
   Public Sub New(ByVal PendingProductionCondition As String)
      MyBase.New("PendingProduction Overflow")
      m_Condition = PendingProductionCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PendingSalesOrderDetails.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingSalesOrderDetailsException
   Inherits PendingSalesOrderDetailsException

   Public Sub New()
      MyBase.New("No Current PendingSalesOrderDetails")
   End Sub

End Class
<Serializable()> _
   Public Class PendingSalesOrderDetailsException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingSalesOrderDetailsNotFoundException
   Inherits PendingSalesOrderDetailsException

   ''' <summary>
   ''' Stores the failed PendingSalesOrderDetails condition for FailedCondition.
   ''' </summary>
   Public Sub New(ByVal PendingSalesOrderDetailsCondition As String)
      MyBase.New("PendingSalesOrderDetails Not Found")
      m_Condition = PendingSalesOrderDetailsCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingSalesOrderDetailsOverflowException
   Inherits PendingSalesOrderDetailsException

   Public Sub New(ByVal PendingSalesOrderDetailsCondition As String)
      MyBase.New("PendingSalesOrderDetails Overflow")
      m_Condition = PendingSalesOrderDetailsCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PendingSupplierDCDetail, in a family separate from the DC header classes
''' below.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingSupplierDCDetailException
   Inherits PendingSupplierDCDetailException

   Public Sub New()
      MyBase.New("No Current PendingSupplierDCDetail")
   End Sub

End Class
<Serializable()> _
   Public Class PendingSupplierDCDetailException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingSupplierDCDetailNotFoundException
   Inherits PendingSupplierDCDetailException

   ''' <summary>
   ''' The PendingSupplierDCDetail condition is held verbatim and exposed read-only.
   ''' </summary>
   Public Sub New(ByVal PendingSupplierDCDetailCondition As String)
      MyBase.New("PendingSupplierDCDetail Not Found")
      m_Condition = PendingSupplierDCDetailCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingSupplierDCDetailOverflowException
   Inherits PendingSupplierDCDetailException

   Public Sub New(ByVal PendingSupplierDCDetailCondition As String)
      MyBase.New("PendingSupplierDCDetail Overflow")
      m_Condition = PendingSupplierDCDetailCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PendingSupplierDCHeader.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingSupplierDCHeaderException
   Inherits PendingSupplierDCHeaderException

   Public Sub New()
      MyBase.New("No Current PendingSupplierDCHeader")
   End Sub

End Class
<Serializable()> _
   Public Class PendingSupplierDCHeaderException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingSupplierDCHeaderNotFoundException
   Inherits PendingSupplierDCHeaderException

   ''' <summary>
   ''' Records the failed PendingSupplierDCHeader condition.
   ''' </summary>
   Public Sub New(ByVal PendingSupplierDCHeaderCondition As String)
      MyBase.New("PendingSupplierDCHeader Not Found")
      m_Condition = PendingSupplierDCHeaderCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingSupplierDCHeaderOverflowException
   Inherits PendingSupplierDCHeaderException

   Public Sub New(ByVal PendingSupplierDCHeaderCondition As String)
      MyBase.New("PendingSupplierDCHeader Overflow")
      m_Condition = PendingSupplierDCHeaderCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PendingTransactionsFromSync.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPendingTransactionsFromSyncException
   Inherits PendingTransactionsFromSyncException

   Public Sub New()
      MyBase.New("No Current PendingTransactionsFromSync")
   End Sub

End Class
<Serializable()> _
   Public Class PendingTransactionsFromSyncException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PendingTransactionsFromSyncNotFoundException
   Inherits PendingTransactionsFromSyncException

   ''' <summary>
   ''' Stores the PendingTransactionsFromSync lookup condition unchanged.
   ''' </summary>
   Public Sub New(ByVal PendingTransactionsFromSyncCondition As String)
      MyBase.New("PendingTransactionsFromSync Not Found")
      m_Condition = PendingTransactionsFromSyncCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PendingTransactionsFromSyncOverflowException
   Inherits PendingTransactionsFromSyncException

   ''' <summary>
   ''' Overflow variant for PendingTransactionsFromSync, carrying its condition in
   ''' OverflowCondition.
   ''' </summary>
   Public Sub New(ByVal PendingTransactionsFromSyncCondition As String)
      MyBase.New("PendingTransactionsFromSync Overflow")
      m_Condition = PendingTransactionsFromSyncCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PettycashMaster. Its name keeps the lowercase "c", unlike PettyCashTrans,
''' and that spelling appears in the message text too.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPettycashMasterException
   Inherits PettycashMasterException

   Public Sub New()
      MyBase.New("No Current PettycashMaster")
   End Sub

End Class
<Serializable()> _
   Public Class PettycashMasterException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PettycashMasterNotFoundException
   Inherits PettycashMasterException

   ''' <summary>
   ''' Stores the failed PettycashMaster condition.
   ''' </summary>
   Public Sub New(ByVal PettycashMasterCondition As String)
      MyBase.New("PettycashMaster Not Found")
      m_Condition = PettycashMasterCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PettycashMasterOverflowException
   Inherits PettycashMasterException

   Public Sub New(ByVal PettycashMasterCondition As String)
      MyBase.New("PettycashMaster Overflow")
      m_Condition = PettycashMasterCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PettyCashTrans, which has its own base separate from PettycashMaster.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPettyCashTransException
   Inherits PettyCashTransException

   Public Sub New()
      MyBase.New("No Current PettyCashTrans")
   End Sub

End Class
<Serializable()> _
   Public Class PettyCashTransException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PettyCashTransNotFoundException
   Inherits PettyCashTransException

   ''' <summary>
   ''' The failed PettyCashTrans condition is kept as given.
   ''' </summary>
   Public Sub New(ByVal PettyCashTransCondition As String)
      MyBase.New("PettyCashTrans Not Found")
      m_Condition = PettyCashTransCondition
   End Sub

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
End Class
<Serializable()> _
   Public Class PettyCashTransOverflowException
   Inherits PettyCashTransException

   Public Sub New(ByVal PettyCashTransCondition As String)
      MyBase.New("PettyCashTrans Overflow")
      m_Condition = PettyCashTransCondition
   End Sub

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
End Class
''' <summary>
''' No-current variant for PhysicalInventoryDetail. This family has a base, a no-current class and a
''' not-found class, but no overflow class.
''' </summary>
<Serializable()> _
   Public Class NoCurrentPhysicalInventoryDetailException
   Inherits PhysicalInventoryDetailException

   Public Sub New()
      MyBase.New("No Current PhysicalInventoryDetail")
   End Sub

End Class
''' <summary>
''' Root of the PhysicalInventoryDetail family; catching it covers the no-current and not-found
''' variants.
''' </summary>
<Serializable()> _
   Public Class PhysicalInventoryDetailException
   Inherits DShopaidException

   Public Sub New(ByVal Message As String)
      MyBase.New(Message)
   End Sub

End Class

<Serializable()> _
   Public Class PhysicalInventoryDetailNotFoundException
   Inherits PhysicalInventoryDetailException

   ''' <summary>
   ''' Stores the failed PhysicalInventoryDetail condition for FailedCondition.
   ''' </summary>
   Public Sub New(ByVal PhysicalInventoryDetailCondition As String)
      MyBase.New("PhysicalInventoryDetail Not Found")
      m_Condition = PhysicalInventoryDetailCondition
   End Sub

   Private m_Condition As String
   Public ReadOnly Property FailedCondition() As String
      Get
         ' Example: New PhysicalInventoryDetailNotFoundException(Nothing).FailedCondition returns
         ' the fallback sentence, while Message stays the fixed not-found text.
         If m_Condition <> "" Then
            Return m_Condition
         Else
            Return "Condition not specified in the exception"
         End If
      End Get
   End Property
End Class
