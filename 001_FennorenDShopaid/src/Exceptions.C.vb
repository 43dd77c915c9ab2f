' Declares exception types for many record kinds. Most kinds get a base exception that takes any
' message, plus three subclasses with fixed messages: not found, overflow and no current. The
' not-found and overflow subclasses also keep the condition string passed to their constructor.
' They expose it through a read-only property that returns a default sentence when the condition
' is empty or Nothing. A handler can catch a kind's base type to receive every variant of that
' kind, or catch one subclass to narrow it down. No instance shares state with another, and
' nothing has to be called after the constructor.
Option Strict On
Option Explicit On

Imports System
Imports Fennoren

#Region " class NoCurrentCCreditDebitNoteException "

''' <summary>
''' Takes no arguments and always carries the message "No Current CCreditDebitNote". It is a
''' different class from NoCurrentCreditDebitNoteException further down, which has its own base and
''' message, so a Catch must name the one it means.
''' </summary>
<Serializable()> _
Public Class NoCurrentCCreditDebitNoteException
    Inherits CCreditDebitNoteException

    Public Sub New()
        MyBase.New("No Current CCreditDebitNote")
    End Sub

End Class
#End Region

#Region " class ChangedOptionDetailException "

''' <summary>
''' Root of the ChangedOptionDetail group. The not-found, overflow and no-current types below all
''' inherit it, so Catch ex As ChangedOptionDetailException receives any of them as well as direct
''' throws of this type.
''' </summary>
<Serializable()> _
Public Class ChangedOptionDetailException
    Inherits DShopaidException

    ''' <summary>
    ''' The caller's message goes straight to DShopaidException's constructor. In this group, only
    ''' this type lets the caller choose the text.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class ChangedOptionDetailNotFoundException "

<Serializable()> _
Public Class ChangedOptionDetailNotFoundException
    Inherits ChangedOptionDetailException

    ''' <summary>
    ''' Assigned once, by the constructor. Nothing else in the class writes it, so the value stays
    ''' fixed for the life of the exception.
    ''' </summary>
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB string comparison treats Nothing as equal to an empty string, so both a Nothing
            ' condition and an empty condition fall through to the default sentence.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Message is always "ChangedOptionDetail Not Found", whatever the argument; the argument is
    ''' kept only for FailedCondition. For example, passing "ID = 5" gives that Message and a
    ''' FailedCondition of "ID = 5".
    ''' </summary>
    Public Sub New(ByVal ChangedOptionDetailCondition As String)
        ' MyBase.New has to be the first statement of a VB constructor, which is why the condition
        ' is stored on the line after it rather than before.
        MyBase.New("ChangedOptionDetail Not Found")
        m_Condition = ChangedOptionDetailCondition
    End Sub

End Class
#End Region

#Region " class ChangedOptionDetailOverFlowException "

<Serializable()> _
Public Class ChangedOptionDetailOverflowException
    Inherits ChangedOptionDetailException

    Private m_Condition As String
    ''' <summary>
    ''' The property is named OverflowCondition, not FailedCondition. Code that reads the condition
    ''' from both this type and the not-found type has to check which one it caught.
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

    ''' <summary>
    ''' Same layout as the not-found constructor: the Message is fixed at "ChangedOptionDetail
    ''' Overflow", and the caller's condition is stored exactly as given, with no trimming or
    ''' checking.
    ''' </summary>
    Public Sub New(ByVal ChangedOptionDetailCondition As String)
        MyBase.New("ChangedOptionDetail Overflow")
        m_Condition = ChangedOptionDetailCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentChangedOptionDetailException "

<Serializable()> _
Public Class NoCurrentChangedOptionDetailException
    Inherits ChangedOptionDetailException

    ''' <summary>
    ''' Takes no condition, so it has no condition property. The only detail it carries is its type
    ''' and the text "No Current ChangedOptionDetail".
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current ChangedOptionDetail")
    End Sub

End Class
#End Region

#Region " class ChatInformationException "

''' <summary>
''' Inherits DShopaidException directly, so a handler written for DShopaidException also receives
''' every ChatInformation variant below.
''' </summary>
<Serializable()> _
Public Class ChatInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class ChatInformationNotFoundException "

<Serializable()> _
Public Class ChatInformationNotFoundException
    Inherits ChatInformationException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the stored condition when it has at least one character. An empty or Nothing
    ''' condition yields the placeholder sentence, so callers never get Nothing back.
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
    ''' With a condition of "", FailedCondition reads "Condition not specified in the exception",
    ''' while Message stays "ChatInformation Not Found".
    ''' </summary>
    Public Sub New(ByVal ChatInformationCondition As String)
        MyBase.New("ChatInformation Not Found")
        m_Condition = ChatInformationCondition
    End Sub

End Class
#End Region

#Region " class ChatInformationOverFlowException "

<Serializable()> _
Public Class ChatInformationOverflowException
    Inherits ChatInformationException

    Private m_Condition As String
    ''' <summary>
    ''' A condition made of a single space is not equal to "", so it counts as specified and is
    ''' returned as that space, not as the placeholder.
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

    ''' <summary>
    ''' The condition is stored before any caller can read it, so OverflowCondition never sees a
    ''' half-built object.
    ''' </summary>
    Public Sub New(ByVal ChatInformationCondition As String)
        MyBase.New("ChatInformation Overflow")
        m_Condition = ChatInformationCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentChatInformationException "

<Serializable()> _
Public Class NoCurrentChatInformationException
    Inherits ChatInformationException

    ''' <summary>
    ''' The message is supplied here rather than by the caller, so every instance reports the same
    ''' "No Current ChatInformation" text.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current ChatInformation")
    End Sub

End Class
#End Region

#Region " class ChequeBookMasterException "

''' <summary>
''' Base for the ChequeBookMaster exceptions. A Catch for one of its subclasses must come before a
''' Catch for this type, because the first matching Catch block wins.
''' </summary>
<Serializable()> _
Public Class ChequeBookMasterException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class ChequeBookMasterNotFoundException "

<Serializable()> _
Public Class ChequeBookMasterNotFoundException
    Inherits ChequeBookMasterException

    Private m_Condition As String
    ''' <summary>
    ''' The getter tests the stored value each time it runs and caches nothing. The result depends
    ''' only on what the constructor stored.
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

    Public Sub New(ByVal ChequeBookMasterCondition As String)
        ' Example: New ChequeBookMasterNotFoundException("Code = 'A1'") gives Message
        ' "ChequeBookMaster Not Found" and FailedCondition "Code = 'A1'".
        MyBase.New("ChequeBookMaster Not Found")
        m_Condition = ChequeBookMasterCondition
    End Sub

End Class
#End Region

#Region " class ChequeBookMasterOverFlowException "

<Serializable()> _
Public Class ChequeBookMasterOverflowException
    Inherits ChequeBookMasterException

    Private m_Condition As String
    ''' <summary>
    ''' An instance built with Nothing as the condition returns "Condition not specified in the
    ''' exception" here, because Nothing compares equal to "".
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

    Public Sub New(ByVal ChequeBookMasterCondition As String)
        MyBase.New("ChequeBookMaster Overflow")
        m_Condition = ChequeBookMasterCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentChequeBookMasterException "

<Serializable()> _
Public Class NoCurrentChequeBookMasterException
    Inherits ChequeBookMasterException

    ''' <summary>
    ''' Parameterless, unlike the sibling not-found and overflow types, which each need a condition
    ''' string.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current ChequeBookMaster")
    End Sub

End Class
#End Region

#Region " class ChequePrintTemplateException "

''' <summary>
''' Base for the ChequePrintTemplate exceptions. Its constructor needs a message, so this type has
''' no parameterless form.
''' </summary>
<Serializable()> _
Public Class ChequePrintTemplateException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class ChequePrintTemplateNotFoundException "

<Serializable()> _
Public Class ChequePrintTemplateNotFoundException
    Inherits ChequePrintTemplateException

    Private m_Condition As String
    ''' <summary>
    ''' Any non-empty text passes through unchanged, including text that only holds spaces or line
    ''' breaks.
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

    Public Sub New(ByVal ChequePrintTemplateCondition As String)
        ' The fixed text and the stored condition stay separate. Logging only Message will not
        ' show which condition failed; FailedCondition holds that.
        MyBase.New("ChequePrintTemplate Not Found")
        m_Condition = ChequePrintTemplateCondition
    End Sub

End Class
#End Region

#Region " class ChequePrintTemplateOverFlowException "

<Serializable()> _
Public Class ChequePrintTemplateOverflowException
    Inherits ChequePrintTemplateException

    Private m_Condition As String
    ''' <summary>
    ''' When a condition was given, it is returned exactly as passed; otherwise the same placeholder
    ''' sentence that the not-found type uses is returned.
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

    Public Sub New(ByVal ChequePrintTemplateCondition As String)
        MyBase.New("ChequePrintTemplate Overflow")
        m_Condition = ChequePrintTemplateCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentChequePrintTemplateException "

<Serializable()> _
Public Class NoCurrentChequePrintTemplateException
    Inherits ChequePrintTemplateException

    ''' <summary>
    ''' The Message is always "No Current ChequePrintTemplate", so two instances are told apart only
    ''' by their stack traces.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current ChequePrintTemplate")
    End Sub

End Class
#End Region

#Region " class ChequeWritingException "

''' <summary>
''' Base for the ChequeWriting exceptions. It adds no members of its own beyond the message
''' constructor.
''' </summary>
<Serializable()> _
Public Class ChequeWritingException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class ChequeWritingNotFoundException "

<Serializable()> _
Public Class ChequeWritingNotFoundException
    Inherits ChequeWritingException

    Private m_Condition As String
    ''' <summary>
    ''' Example: an instance built with "" returns "Condition not specified in the exception"; one
    ''' built with "No = 3" returns "No = 3".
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

    Public Sub New(ByVal ChequeWritingCondition As String)
        ' The condition is not added to Message. It is kept separately in m_Condition.
        MyBase.New("ChequeWriting Not Found")
        m_Condition = ChequeWritingCondition
    End Sub

End Class
#End Region

#Region " class ChequeWritingOverFlowException "

<Serializable()> _
Public Class ChequeWritingOverflowException
    Inherits ChequeWritingException

    Private m_Condition As String
    ''' <summary>
    ''' Read-only, with no setter, so the condition can be chosen only when the exception is
    ''' constructed.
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

    Public Sub New(ByVal ChequeWritingCondition As String)
        MyBase.New("ChequeWriting Overflow")
        m_Condition = ChequeWritingCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentChequeWritingException "

<Serializable()> _
Public Class NoCurrentChequeWritingException
    Inherits ChequeWritingException

    ''' <summary>
    ''' Because this type inherits ChequeWritingException, a handler for ChequeWritingException also
    ''' catches it.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current ChequeWriting")
    End Sub

End Class
#End Region

#Region " class CityException "

''' <summary>
''' Base for the City exceptions. The three City types below inherit it; the other groups in this
''' file do not.
''' </summary>
<Serializable()> _
Public Class CityException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CityNotFoundException "

<Serializable()> _
Public Class CityNotFoundException
    Inherits CityException

    Private m_Condition As String
    ''' <summary>
    ''' Example: New CityNotFoundException("Name = 'X'") returns "Name = 'X'" here, and Message is
    ''' "City Not Found".
    ''' </summary>
    Public ReadOnly Property FailedCondition() As String
        Get
            ' The check is for emptiness only. The content of the condition is not parsed or
            ' validated.
            If m_Condition <> "" Then
                Return m_Condition
            Else
                Return "Condition not specified in the exception"
            End If
        End Get
    End Property

    Public Sub New(ByVal CityCondition As String)
        MyBase.New("City Not Found")
        m_Condition = CityCondition
    End Sub

End Class
#End Region

#Region " class CityOverFlowException "

<Serializable()> _
Public Class CityOverflowException
    Inherits CityException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the caller's condition text, or, when it is empty or Nothing, the placeholder
    ''' sentence.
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

    Public Sub New(ByVal CityCondition As String)
        ' The Message is always "City Overflow"; only the stored condition differs from one throw
        ' to the next.
        MyBase.New("City Overflow")
        m_Condition = CityCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCityException "

<Serializable()> _
Public Class NoCurrentCityException
    Inherits CityException

    ''' <summary>
    ''' No argument is taken, so a throw site cannot attach the state that was missing; only the
    ''' type says what was not current.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current City")
    End Sub

End Class
#End Region

#Region " class ClientInformationException "

''' <summary>
''' Base for the ClientInformation exceptions. It passes its message on unchanged.
''' </summary>
<Serializable()> _
Public Class ClientInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class ClientInformationNotFoundException "

<Serializable()> _
Public Class ClientInformationNotFoundException
    Inherits ClientInformationException

    Private m_Condition As String
    ''' <summary>
    ''' The fallback sentence is produced at read time. m_Condition itself still holds the original
    ''' empty or Nothing value.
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

    Public Sub New(ByVal ClientInformationCondition As String)
        ' Example: passing Nothing gives Message "ClientInformation Not Found" and a
        ' FailedCondition of "Condition not specified in the exception".
        MyBase.New("ClientInformation Not Found")
        m_Condition = ClientInformationCondition
    End Sub

End Class
#End Region

#Region " class ClientInformationOverFlowException "

<Serializable()> _
Public Class ClientInformationOverflowException
    Inherits ClientInformationException

    Private m_Condition As String
    ''' <summary>
    ''' Mirrors FailedCondition in ClientInformationNotFoundException but uses a different property
    ''' name, so the two cannot be read through one shared name.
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

    Public Sub New(ByVal ClientInformationCondition As String)
        MyBase.New("ClientInformation Overflow")
        m_Condition = ClientInformationCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentClientInformationException "

<Serializable()> _
Public Class NoCurrentClientInformationException
    Inherits ClientInformationException

    ''' <summary>
    ''' Distinct from ClientInformationNotFoundException. It reports a missing current record rather
    ''' than a failed lookup condition, and it carries no condition.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current ClientInformation")
    End Sub

End Class
#End Region

#Region " class CLPCardTypeException "

''' <summary>
''' Base for the CLPCardType exceptions. The name is used exactly as declared.
''' </summary>
<Serializable()> _
Public Class CLPCardTypeException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CLPCardTypeNotFoundException "

<Serializable()> _
Public Class CLPCardTypeNotFoundException
    Inherits CLPCardTypeException

    Private m_Condition As String
    ''' <summary>
    ''' Returns either the condition given to the constructor or the fixed placeholder sentence; the
    ''' two are never combined.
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

    Public Sub New(ByVal CLPCardTypeCondition As String)
        ' Message is always "CLPCardType Not Found", and the argument goes only to
        ' FailedCondition.
        MyBase.New("CLPCardType Not Found")
        m_Condition = CLPCardTypeCondition
    End Sub

End Class
#End Region

#Region " class CLPCardTypeOverFlowException "

<Serializable()> _
Public Class CLPCardTypeOverflowException
    Inherits CLPCardTypeException

    Private m_Condition As String
    ''' <summary>
    ''' A condition of "  " (two spaces) is not equal to "", so it is returned unchanged rather than
    ''' replaced.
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

    Public Sub New(ByVal CLPCardTypeCondition As String)
        MyBase.New("CLPCardType Overflow")
        m_Condition = CLPCardTypeCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCLPCardTypeException "

<Serializable()> _
Public Class NoCurrentCLPCardTypeException
    Inherits CLPCardTypeException

    ''' <summary>
    ''' Its message is "No Current CLPCardType", and a Catch on CLPCardTypeException also receives
    ''' it.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CLPCardType")
    End Sub

End Class
#End Region

#Region " class CodeGenerationLogicException "

''' <summary>
''' Base for the CodeGenerationLogic exceptions. It inherits DShopaidException, so it sits beside
''' the other groups rather than under any of them.
''' </summary>
<Serializable()> _
Public Class CodeGenerationLogicException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CodeGenerationLogicNotFoundException "

<Serializable()> _
Public Class CodeGenerationLogicNotFoundException
    Inherits CodeGenerationLogicException

    Private m_Condition As String
    ''' <summary>
    ''' Example: new with "Prefix = 'INV'" returns "Prefix = 'INV'"; new with "" returns the
    ''' placeholder sentence.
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

    Public Sub New(ByVal CodeGenerationLogicCondition As String)
        ' The base call comes first, as VB requires, and only then is the condition stored.
        MyBase.New("CodeGenerationLogic Not Found")
        m_Condition = CodeGenerationLogicCondition
    End Sub

End Class
#End Region

#Region " class CodeGenerationLogicOverFlowException "

<Serializable()> _
Public Class CodeGenerationLogicOverflowException
    Inherits CodeGenerationLogicException

    Private m_Condition As String
    ''' <summary>
    ''' When nothing usable was given, the same placeholder wording as the not-found type is
    ''' returned, so a log reader cannot tell the two apart by this text alone.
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

    Public Sub New(ByVal CodeGenerationLogicCondition As String)
        MyBase.New("CodeGenerationLogic Overflow")
        m_Condition = CodeGenerationLogicCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCodeGenerationLogicException "

<Serializable()> _
Public Class NoCurrentCodeGenerationLogicException
    Inherits CodeGenerationLogicException

    ''' <summary>
    ''' The only state is the fixed message passed to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CodeGenerationLogic")
    End Sub

End Class
#End Region

#Region " class ColourException "

''' <summary>
''' Base for the Colour exceptions. Its Message is whatever text the caller passes.
''' </summary>
<Serializable()> _
Public Class ColourException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class ColourNotFoundException "

<Serializable()> _
Public Class ColourNotFoundException
    Inherits ColourException

    Private m_Condition As String
    ''' <summary>
    ''' Never returns Nothing: a stored Nothing compares equal to "" and is replaced by the
    ''' placeholder.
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

    Public Sub New(ByVal ColourCondition As String)
        ' Example: New ColourNotFoundException("Code = 12") gives Message "Colour Not Found" and
        ' FailedCondition "Code = 12".
        MyBase.New("Colour Not Found")
        m_Condition = ColourCondition
    End Sub

End Class
#End Region

#Region " class ColourOverFlowException "

<Serializable()> _
Public Class ColourOverflowException
    Inherits ColourException

    Private m_Condition As String
    ''' <summary>
    ''' Reads the same m_Condition pattern as the not-found type, but through the OverflowCondition
    ''' name.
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

    Public Sub New(ByVal ColourCondition As String)
        MyBase.New("Colour Overflow")
        m_Condition = ColourCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentColourException "

<Serializable()> _
Public Class NoCurrentColourException
    Inherits ColourException

    ''' <summary>
    ''' Takes no condition, so callers that want the condition text must use the not-found or
    ''' overflow types instead.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current Colour")
    End Sub

End Class
#End Region

#Region " class CompanyException "

''' <summary>
''' Base for the Company exceptions. Catching it covers not found, overflow and no current for
''' Company only.
''' </summary>
<Serializable()> _
Public Class CompanyException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CompanyNotFoundException "

<Serializable()> _
Public Class CompanyNotFoundException
    Inherits CompanyException

    Private m_Condition As String
    ''' <summary>
    ''' The getter reads the field each time it runs; the placeholder is built at read time, not
    ''' stored.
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

    Public Sub New(ByVal CompanyCondition As String)
        ' The fixed message goes to the base first. The condition is then kept for FailedCondition
        ' exactly as passed.
        MyBase.New("Company Not Found")
        m_Condition = CompanyCondition
    End Sub

End Class
#End Region

#Region " class CompanyOverFlowException "

<Serializable()> _
Public Class CompanyOverflowException
    Inherits CompanyException

    Private m_Condition As String
    ''' <summary>
    ''' Example: a condition of "ID &gt; 100" is returned unchanged, and "" yields "Condition not
    ''' specified in the exception".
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

    Public Sub New(ByVal CompanyCondition As String)
        MyBase.New("Company Overflow")
        m_Condition = CompanyCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCompanyException "

<Serializable()> _
Public Class NoCurrentCompanyException
    Inherits CompanyException

    ''' <summary>
    ''' The Message is always "No Current Company". A handler that needs more detail than that has
    ''' nothing else to read from this type.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current Company")
    End Sub

End Class
#End Region

#Region " class CountryException "

''' <summary>
''' Base for the Country exceptions. The catch-order rule applies: list the subclasses first, then
''' this type.
''' </summary>
<Serializable()> _
Public Class CountryException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CountryNotFoundException "

<Serializable()> _
Public Class CountryNotFoundException
    Inherits CountryException

    Private m_Condition As String
    ''' <summary>
    ''' Only an exactly empty or Nothing condition triggers the default; any other text, however
    ''' short, is returned.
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

    Public Sub New(ByVal CountryCondition As String)
        ' Example: passing "A" gives FailedCondition "A", and Message remains "Country Not Found".
        MyBase.New("Country Not Found")
        m_Condition = CountryCondition
    End Sub

End Class
#End Region

#Region " class CountryOverFlowException "

<Serializable()> _
Public Class CountryOverflowException
    Inherits CountryException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the overflow condition stored at construction, or the placeholder when none was
    ''' given.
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

    Public Sub New(ByVal CountryCondition As String)
        MyBase.New("Country Overflow")
        m_Condition = CountryCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCountryException "

<Serializable()> _
Public Class NoCurrentCountryException
    Inherits CountryException

    ''' <summary>
    ''' Parameterless, and a handler for CountryException also receives it.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current Country")
    End Sub

End Class
#End Region

#Region " class CouponException "

''' <summary>
''' Base for the Coupon exceptions. It adds nothing beyond forwarding the message.
''' </summary>
<Serializable()> _
Public Class CouponException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CouponNotFoundException "

<Serializable()> _
Public Class CouponNotFoundException
    Inherits CouponException

    Private m_Condition As String
    ''' <summary>
    ''' Example: New CouponNotFoundException(Nothing).FailedCondition returns "Condition not
    ''' specified in the exception".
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

    Public Sub New(ByVal CouponCondition As String)
        ' The argument does not affect Message, which is always "Coupon Not Found".
        MyBase.New("Coupon Not Found")
        m_Condition = CouponCondition
    End Sub

End Class
#End Region

#Region " class CouponOverFlowException "

<Serializable()> _
Public Class CouponOverflowException
    Inherits CouponException

    Private m_Condition As String
    ''' <summary>
    ''' The name differs from FailedCondition on the not-found type, so generic logging code must
    ''' handle both names.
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

    Public Sub New(ByVal CouponCondition As String)
        MyBase.New("Coupon Overflow")
        m_Condition = CouponCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCouponException "

<Serializable()> _
Public Class NoCurrentCouponException
    Inherits CouponException

    ''' <summary>
    ''' Reports "No Current Coupon" and holds no condition field.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current Coupon")
    End Sub

End Class
#End Region

#Region " class CPaymentAdjustmentException "

''' <summary>
''' Base for the CPaymentAdjustment exceptions. It is a separate group from CPaymentInformation, and
''' catching one does not catch the other.
''' </summary>
<Serializable()> _
Public Class CPaymentAdjustmentException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CPaymentAdjustmentNotFoundException "

<Serializable()> _
Public Class CPaymentAdjustmentNotFoundException
    Inherits CPaymentAdjustmentException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the stored condition when it is non-empty; otherwise it returns the placeholder
    ''' sentence.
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

    Public Sub New(ByVal CPaymentAdjustmentCondition As String)
        ' Example: passing "Ref = 'R9'" gives Message "CPaymentAdjustment Not Found" and
        ' FailedCondition "Ref = 'R9'".
        MyBase.New("CPaymentAdjustment Not Found")
        m_Condition = CPaymentAdjustmentCondition
    End Sub

End Class
#End Region

#Region " class CPaymentAdjustmentOverFlowException "

<Serializable()> _
Public Class CPaymentAdjustmentOverflowException
    Inherits CPaymentAdjustmentException

    Private m_Condition As String
    ''' <summary>
    ''' Example: a condition of "" yields "Condition not specified in the exception", and Message
    ''' stays "CPaymentAdjustment Overflow".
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

    Public Sub New(ByVal CPaymentAdjustmentCondition As String)
        MyBase.New("CPaymentAdjustment Overflow")
        m_Condition = CPaymentAdjustmentCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCPaymentAdjustmentException "

<Serializable()> _
Public Class NoCurrentCPaymentAdjustmentException
    Inherits CPaymentAdjustmentException

    ''' <summary>
    ''' Always carries the message "No Current CPaymentAdjustment", and takes no arguments.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CPaymentAdjustment")
    End Sub

End Class
#End Region

#Region " class CPaymentInformationException "

''' <summary>
''' Base for the CPaymentInformation exceptions. Its three subclasses below inherit it.
''' </summary>
<Serializable()> _
Public Class CPaymentInformationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CPaymentInformationNotFoundException "

<Serializable()> _
Public Class CPaymentInformationNotFoundException
    Inherits CPaymentInformationException

    Private m_Condition As String
    ''' <summary>
    ''' The decision is made on each read and depends only on whether the stored condition has
    ''' characters.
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

    Public Sub New(ByVal CPaymentInformationCondition As String)
        ' The constructor does no validation. Any string, including Nothing, is accepted and
        ' stored.
        MyBase.New("CPaymentInformation Not Found")
        m_Condition = CPaymentInformationCondition
    End Sub

End Class
#End Region

#Region " class CPaymentInformationOverFlowException "

<Serializable()> _
Public Class CPaymentInformationOverflowException
    Inherits CPaymentInformationException

    Private m_Condition As String
    ''' <summary>
    ''' Example: a condition of "Amount = 0" is returned unchanged here, and Message is
    ''' "CPaymentInformation Overflow".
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

    Public Sub New(ByVal CPaymentInformationCondition As String)
        MyBase.New("CPaymentInformation Overflow")
        m_Condition = CPaymentInformationCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCPaymentInformationException "

<Serializable()> _
Public Class NoCurrentCPaymentInformationException
    Inherits CPaymentInformationException

    ''' <summary>
    ''' Message is always "No Current CPaymentInformation"; this type has no condition to report.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CPaymentInformation")
    End Sub

End Class
#End Region

#Region " class CPendingChequeException "

''' <summary>
''' Base for the CPendingCheque exceptions. It is a separate group from CPendingPayment, although
''' both inherit DShopaidException.
''' </summary>
<Serializable()> _
Public Class CPendingChequeException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CPendingChequeNotFoundException "

<Serializable()> _
Public Class CPendingChequeNotFoundException
    Inherits CPendingChequeException

    Private m_Condition As String
    ''' <summary>
    ''' Example: New CPendingChequeNotFoundException("") returns "Condition not specified in the
    ''' exception" here.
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

    Public Sub New(ByVal CPendingChequeCondition As String)
        ' The condition is kept outside Message. Read FailedCondition to see what the lookup was.
        MyBase.New("CPendingCheque Not Found")
        m_Condition = CPendingChequeCondition
    End Sub

End Class
#End Region

#Region " class CPendingChequeOverFlowException "

<Serializable()> _
Public Class CPendingChequeOverflowException
    Inherits CPendingChequeException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the caller's text when it is non-empty, otherwise the placeholder; the stored field
    ''' itself is never rewritten.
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

    Public Sub New(ByVal CPendingChequeCondition As String)
        MyBase.New("CPendingCheque Overflow")
        m_Condition = CPendingChequeCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCPendingChequeException "

<Serializable()> _
Public Class NoCurrentCPendingChequeException
    Inherits CPendingChequeException

    ''' <summary>
    ''' A handler for CPendingChequeException also catches this type; a handler for
    ''' CPendingPaymentException does not.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CPendingCheque")
    End Sub

End Class
#End Region

#Region " class CPendingPaymentException "

''' <summary>
''' Base for the CPendingPayment exceptions. Its message constructor is the only way to build it.
''' </summary>
<Serializable()> _
Public Class CPendingPaymentException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CPendingPaymentNotFoundException "

<Serializable()> _
Public Class CPendingPaymentNotFoundException
    Inherits CPendingPaymentException

    Private m_Condition As String
    ''' <summary>
    ''' A stored Nothing or "" gives the placeholder; anything else is returned exactly as it was
    ''' passed.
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

    Public Sub New(ByVal CPendingPaymentCondition As String)
        ' Example: passing "Batch = 4" gives Message "CPendingPayment Not Found" and
        ' FailedCondition "Batch = 4".
        MyBase.New("CPendingPayment Not Found")
        m_Condition = CPendingPaymentCondition
    End Sub

End Class
#End Region

#Region " class CPendingPaymentOverFlowException "

<Serializable()> _
Public Class CPendingPaymentOverflowException
    Inherits CPendingPaymentException

    Private m_Condition As String
    ''' <summary>
    ''' Uses the same empty-or-Nothing rule as FailedCondition, under the OverflowCondition name.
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

    Public Sub New(ByVal CPendingPaymentCondition As String)
        MyBase.New("CPendingPayment Overflow")
        m_Condition = CPendingPaymentCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCPendingPaymentException "

<Serializable()> _
Public Class NoCurrentCPendingPaymentException
    Inherits CPendingPaymentException

    ''' <summary>
    ''' Has no parameters, so each instance carries only "No Current CPendingPayment".
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CPendingPayment")
    End Sub

End Class
#End Region

#Region " class CreditCardLogException "

''' <summary>
''' Base for the CreditCardLog exceptions. A Catch on it covers the three variants below.
''' </summary>
<Serializable()> _
Public Class CreditCardLogException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CreditCardLogNotFoundException "

<Serializable()> _
Public Class CreditCardLogNotFoundException
    Inherits CreditCardLogException

    Private m_Condition As String
    ''' <summary>
    ''' Example: an instance made with " " returns " ", because a space is not equal to "".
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

    Public Sub New(ByVal CreditCardLogCondition As String)
        ' Message is always "CreditCardLog Not Found"; only FailedCondition reflects the argument.
        MyBase.New("CreditCardLog Not Found")
        m_Condition = CreditCardLogCondition
    End Sub

End Class
#End Region

#Region " class CreditCardLogOverFlowException "

<Serializable()> _
Public Class CreditCardLogOverflowException
    Inherits CreditCardLogException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the stored overflow condition, or the placeholder sentence when the stored value is
    ''' empty or Nothing.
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

    Public Sub New(ByVal CreditCardLogCondition As String)
        MyBase.New("CreditCardLog Overflow")
        m_Condition = CreditCardLogCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCreditCardLogException "

<Serializable()> _
Public Class NoCurrentCreditCardLogException
    Inherits CreditCardLogException

    ''' <summary>
    ''' Parameterless; its text is "No Current CreditCardLog".
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CreditCardLog")
    End Sub

End Class
#End Region

#Region " class CreditDebitMasterException "

''' <summary>
''' Base for the CreditDebitMaster exceptions. It is a different group from CreditDebitNote.
''' </summary>
<Serializable()> _
Public Class CreditDebitMasterException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CreditDebitMasterNotFoundException "

<Serializable()> _
Public Class CreditDebitMasterNotFoundException
    Inherits CreditDebitMasterException

    Private m_Condition As String
    ''' <summary>
    ''' Example: New CreditDebitMasterNotFoundException("Type = 'D'") returns "Type = 'D'" here.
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

    Public Sub New(ByVal CreditDebitMasterCondition As String)
        MyBase.New("CreditDebitMaster Not Found")
        m_Condition = CreditDebitMasterCondition
    End Sub

End Class
#End Region

#Region " class CreditDebitMasterOverFlowException "

<Serializable()> _
Public Class CreditDebitMasterOverflowException
    Inherits CreditDebitMasterException

    Private m_Condition As String
    ''' <summary>
    ''' When the constructor received "" or Nothing, this returns "Condition not specified in the
    ''' exception".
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

    Public Sub New(ByVal CreditDebitMasterCondition As String)
        MyBase.New("CreditDebitMaster Overflow")
        m_Condition = CreditDebitMasterCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCreditDebitMasterException "

<Serializable()> _
Public Class NoCurrentCreditDebitMasterException
    Inherits CreditDebitMasterException

    ''' <summary>
    ''' Reports "No Current CreditDebitMaster" and carries no condition.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CreditDebitMaster")
    End Sub

End Class
#End Region

#Region " class CreditDebitNoteException "

''' <summary>
''' Base for the CreditDebitNote exceptions, built on DShopaidException.
''' NoCurrentCCreditDebitNoteException at the top of the file is not among its subclasses.
''' </summary>
<Serializable()> _
Public Class CreditDebitNoteException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CreditDebitNoteNotFoundException "

<Serializable()> _
Public Class CreditDebitNoteNotFoundException
    Inherits CreditDebitNoteException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the stored condition or, when it is empty, the placeholder sentence; a value set in
    ''' the constructor is never changed later.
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

    Public Sub New(ByVal CreditDebitNoteCondition As String)
        ' Example: passing "No = 'CN-1'" gives Message "CreditDebitNote Not Found" and
        ' FailedCondition "No = 'CN-1'".
        MyBase.New("CreditDebitNote Not Found")
        m_Condition = CreditDebitNoteCondition
    End Sub

End Class
#End Region

#Region " class CreditDebitNoteOverFlowException "

<Serializable()> _
Public Class CreditDebitNoteOverflowException
    Inherits CreditDebitNoteException

    Private m_Condition As String
    ''' <summary>
    ''' Same fallback rule as FailedCondition on the not-found type, but under its own property
    ''' name.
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

    Public Sub New(ByVal CreditDebitNoteCondition As String)
        MyBase.New("CreditDebitNote Overflow")
        m_Condition = CreditDebitNoteCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCreditDebitNoteException "

<Serializable()> _
Public Class NoCurrentCreditDebitNoteException
    Inherits CreditDebitNoteException

    ''' <summary>
    ''' Message is "No Current CreditDebitNote", one letter different from
    ''' NoCurrentCCreditDebitNoteException's message, so a log search must match the exact text.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CreditDebitNote")
    End Sub

End Class
#End Region

#Region " class CurrencyDenominationException "

''' <summary>
''' Base for the CurrencyDenomination exceptions. It does not inherit CurrencyException, so a Catch
''' for Currency misses these.
''' </summary>
<Serializable()> _
Public Class CurrencyDenominationException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CurrencyDenominationNotFoundException "

<Serializable()> _
Public Class CurrencyDenominationNotFoundException
    Inherits CurrencyDenominationException

    Private m_Condition As String
    ''' <summary>
    ''' Example: a condition of Nothing is reported as "Condition not specified in the exception".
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

    Public Sub New(ByVal CurrencyDenominationCondition As String)
        ' Message is always "CurrencyDenomination Not Found", and the argument is stored only for
        ' FailedCondition.
        MyBase.New("CurrencyDenomination Not Found")
        m_Condition = CurrencyDenominationCondition
    End Sub

End Class
#End Region

#Region " class CurrencyDenominationOverFlowException "

<Serializable()> _
Public Class CurrencyDenominationOverflowException
    Inherits CurrencyDenominationException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the caller's condition when it has characters; otherwise it returns the placeholder.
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

    Public Sub New(ByVal CurrencyDenominationCondition As String)
        MyBase.New("CurrencyDenomination Overflow")
        m_Condition = CurrencyDenominationCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCurrencyDenominationException "

<Serializable()> _
Public Class NoCurrentCurrencyDenominationException
    Inherits CurrencyDenominationException

    ''' <summary>
    ''' Parameterless; caught by a handler for CurrencyDenominationException, not by one for
    ''' CurrencyException.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CurrencyDenomination")
    End Sub

End Class
#End Region

#Region " class CurrencyException "

''' <summary>
''' Base for the Currency exceptions. It covers only the three Currency types below, not the
''' CurrencyDenomination group above.
''' </summary>
<Serializable()> _
Public Class CurrencyException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CurrencyNotFoundException "

<Serializable()> _
Public Class CurrencyNotFoundException
    Inherits CurrencyException

    Private m_Condition As String
    ''' <summary>
    ''' Example: New CurrencyNotFoundException("Code = 'EUR'") returns "Code = 'EUR'" here and has
    ''' Message "Currency Not Found".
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

    Public Sub New(ByVal CurrencyCondition As String)
        MyBase.New("Currency Not Found")
        m_Condition = CurrencyCondition
    End Sub

End Class
#End Region

#Region " class CurrencyOverFlowException "

<Serializable()> _
Public Class CurrencyOverflowException
    Inherits CurrencyException

    Private m_Condition As String
    ''' <summary>
    ''' An empty condition gives the placeholder sentence, and Message stays "Currency Overflow".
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

    Public Sub New(ByVal CurrencyCondition As String)
        MyBase.New("Currency Overflow")
        m_Condition = CurrencyCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCurrencyException "

<Serializable()> _
Public Class NoCurrentCurrencyException
    Inherits CurrencyException

    ''' <summary>
    ''' Carries the fixed text "No Current Currency" and no condition.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current Currency")
    End Sub

End Class
#End Region

#Region " class CustomerAckDetailException "

''' <summary>
''' Base for the CustomerAckDetail exceptions. Its subclasses below inherit it.
''' </summary>
<Serializable()> _
Public Class CustomerAckDetailException
    Inherits DShopaidException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region

#Region " class CustomerAckDetailNotFoundException "

<Serializable()> _
Public Class CustomerAckDetailNotFoundException
    Inherits CustomerAckDetailException

    Private m_Condition As String
    ''' <summary>
    ''' Returns the stored condition, or the placeholder sentence when the stored condition is empty
    ''' or Nothing.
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

    Public Sub New(ByVal CustomerAckDetailCondition As String)
        ' Example: passing "Line = 2" gives Message "CustomerAckDetail Not Found" and
        ' FailedCondition "Line = 2".
        MyBase.New("CustomerAckDetail Not Found")
        m_Condition = CustomerAckDetailCondition
    End Sub

End Class
#End Region

#Region " class CustomerAckDetailOverFlowException "

<Serializable()> _
Public Class CustomerAckDetailOverflowException
    Inherits CustomerAckDetailException

    Private m_Condition As String
    ''' <summary>
    ''' Same emptiness test as the not-found type, under the OverflowCondition name.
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

    Public Sub New(ByVal CustomerAckDetailCondition As String)
        MyBase.New("CustomerAckDetail Overflow")
        m_Condition = CustomerAckDetailCondition
    End Sub

End Class
#End Region

#Region " class NoCurrentCustomerAckDetailException "

<Serializable()> _
Public Class NoCurrentCustomerAckDetailException
    Inherits CustomerAckDetailException

    ''' <summary>
    ''' Parameterless; its message is "No Current CustomerAckDetail".
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current CustomerAckDetail")
    End Sub

End Class
#End Region

#Region " class CustomerAckHeaderException "

''' <summary>
''' Base for the CustomerAckHeader exceptions. It is a separate group from CustomerAckDetail, and a
''' Catch on one does not catch the other.
''' </summary>
<Serializable()> _
Public Class CustomerAckHeaderException
    Inherits DShopaidException

    ''' <summary>
    ''' Forwards the caller's message unchanged to DShopaidException.
    ''' </summary>
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
#End Region
