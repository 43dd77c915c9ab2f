' Declares exception families for failed lookups of vehicle types, wanted books, print designs,
' print masters, print settings, conversion records and year-end data, and each family is rooted
' in DShopaidException. Each family has a base class that takes a free message, plus a NotFound
' and an Overflow subclass that carry a condition string supplied by the caller. Each family
' except VehicleType also has a NoCurrent subclass with a fixed message. The condition is kept in
' a private field, apart from the fixed text passed to the base constructor, and is read back
' through FailedCondition or OverflowCondition, which give placeholder text when it is empty.
' Catching a family base type also catches its subclasses, and catching DShopaidException catches
' every family declared here.
#Region "VehicleTypeException"
''' <summary>
''' Base of the VehicleType family. The caller's text goes straight to DShopaidException, whereas
''' its subclasses pass fixed text. A Catch on this type also receives VehicleTypeNotFoundException
''' and VehicleTypeOverflowException.
''' </summary>
<Serializable()> _
Public Class VehicleTypeException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class VehicleTypeNotFoundException
    Inherits VehicleTypeException
    ''' <summary>
    ''' The condition is stored on its own because the text passed up is fixed. For example, New
    ''' VehicleTypeNotFoundException("Code = 'TRK'") gives the base "VehicleType Not Found", while
    ''' FailedCondition returns "Code = 'TRK'".
    ''' </summary>
    Public Sub New(ByVal VehicleTypeCondition As String)
        MyBase.New("VehicleType Not Found")
        ' VB requires MyBase.New to be the first statement, so the condition is assigned only
        ' after the base constructor has returned.
        Me.m_Condition = VehicleTypeCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' VB string comparison treats Nothing as equal to "", so a condition of Nothing and an
            ' empty condition both fall through to the placeholder below.
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            ' This property therefore never returns Nothing or an empty string, and handlers can
            ' log it without checking first.
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class VehicleTypeOverflowException
    Inherits VehicleTypeException
    ''' <summary>
    ''' Same shape as the NotFound variant, but the stored text is exposed as OverflowCondition.
    ''' Code that holds only the family base type must cast to the concrete class before it can read
    ''' either property.
    ''' </summary>
    Public Sub New( _
      ByVal VehicleTypeCondition As String)

        MyBase.New("VehicleType Overflow")
        Me.m_Condition = VehicleTypeCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    ''' <summary>
    ''' Follows the same rule as FailedCondition. A condition such as "Max 99 reached" comes back
    ''' unchanged, and Nothing or "" yields the fixed fallback sentence.
    ''' </summary>
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWantedBookException
    Inherits WantedBookException
    ''' <summary>
    ''' This class sits inside the VehicleTypeException region but inherits WantedBookException.
    ''' #Region only groups lines for the editor, so the class belongs to the WantedBook family and
    ''' is caught by a WantedBookException handler.
    ''' </summary>
    Public Sub New()
        ' There is no parameter and no condition field, so this fixed text is everything a handler
        ' receives.
        MyBase.New("No Current WantedBook")

    End Sub
End Class
#End Region
#Region "WantedBookException"
''' <summary>
''' Base of the WantedBook family. Handlers that catch this type receive
''' WantedBookNotFoundException, WantedBookOverflowException and NoCurrentWantedBookException alike.
''' </summary>
<Serializable()> _
Public Class WantedBookException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WantedBookNotFoundException
    Inherits WantedBookException
    ''' <summary>
    ''' The condition never reaches the base constructor, so a handler that reads only the base
    ''' message loses it and must read FailedCondition instead.
    ''' </summary>
    Public Sub New(ByVal WantedBookCondition As String)
        MyBase.New("WantedBook Not Found")
        Me.m_Condition = WantedBookCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' An empty or Nothing condition falls through to the shared fallback text.
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WantedBookOverflowException
    Inherits WantedBookException
    ''' <summary>
    ''' The "WantedBook Overflow" text is fixed whatever condition is given, so separate throws are
    ''' told apart only by OverflowCondition.
    ''' </summary>
    Public Sub New( _
      ByVal WantedBookCondition As String)

        MyBase.New("WantedBook Overflow")
        Me.m_Condition = WantedBookCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWantedBookPrintingException
    Inherits WantedBookPrintingException
    ''' <summary>
    ''' Declared in the WantedBook region, yet its base is WantedBookPrintingException, so it
    ''' belongs to the printing family for catching purposes.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WantedBookPrinting")

    End Sub
End Class
#End Region
#Region "WantedBookPrintingException"
''' <summary>
''' Base of the WantedBookPrinting family. It is a sibling of WantedBookException, not a subclass,
''' so a WantedBookException handler does not catch printing failures.
''' </summary>
<Serializable()> _
Public Class WantedBookPrintingException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WantedBookPrintingNotFoundException
    Inherits WantedBookPrintingException
    ''' <summary>
    ''' The condition argument may be Nothing. That is accepted here and only mapped to the
    ''' placeholder when FailedCondition is read.
    ''' </summary>
    Public Sub New(ByVal WantedBookPrintingCondition As String)
        MyBase.New("WantedBookPrinting Not Found")
        Me.m_Condition = WantedBookPrintingCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' A non-empty condition is returned exactly as the caller supplied it, with no
            ' trimming or formatting applied.
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WantedBookPrintingOverflowException
    Inherits WantedBookPrintingException
    ''' <summary>
    ''' Mirrors WantedBookPrintingNotFoundException. Only the fixed text and the property name
    ''' differ.
    ''' </summary>
    Public Sub New( _
      ByVal WantedBookPrintingCondition As String)

        MyBase.New("WantedBookPrinting Overflow")
        Me.m_Condition = WantedBookPrintingCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWindowsPrintDesignException
    Inherits WindowsPrintDesignException
    ''' <summary>
    ''' Placed at the end of the WantedBookPrinting region, but it inherits
    ''' WindowsPrintDesignException and is caught with that family.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WindowsPrintDesign")

    End Sub
End Class
#End Region
#Region "WindowsPrintDesignException"
''' <summary>
''' Base of the WindowsPrintDesign family. Any message, including an empty one, is passed on
''' unchanged.
''' </summary>
<Serializable()> _
Public Class WindowsPrintDesignException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WindowsPrintDesignNotFoundException
    Inherits WindowsPrintDesignException
    ''' <summary>
    ''' A caller passing "DesignNo = 12" gets "WindowsPrintDesign Not Found" as the base text and
    ''' "DesignNo = 12" from FailedCondition.
    ''' </summary>
    Public Sub New(ByVal WindowsPrintDesignCondition As String)
        MyBase.New("WindowsPrintDesign Not Found")
        Me.m_Condition = WindowsPrintDesignCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            ' Reached when the stored condition compares equal to "", which includes Nothing.
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WindowsPrintDesignOverflowException
    Inherits WindowsPrintDesignException
    ''' <summary>
    ''' The NotFound and Overflow subclasses hold separate m_Condition fields, so neither one can
    ''' read the other's condition.
    ''' </summary>
    Public Sub New( _
      ByVal WindowsPrintDesignCondition As String)

        MyBase.New("WindowsPrintDesign Overflow")
        Me.m_Condition = WindowsPrintDesignCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWindowsPrintMasterException
    Inherits WindowsPrintMasterException
    ''' <summary>
    ''' Although it is declared in the WindowsPrintDesign region, this class inherits
    ''' WindowsPrintMasterException.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WindowsPrintMaster")

    End Sub
End Class
#End Region
#Region "WindowsPrintMasterException"
''' <summary>
''' Base of the WindowsPrintMaster family. It inherits DShopaidException directly, not through
''' WindowsPrintDesignException, so the two families are caught separately.
''' </summary>
<Serializable()> _
Public Class WindowsPrintMasterException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WindowsPrintMasterNotFoundException
    Inherits WindowsPrintMasterException
    ''' <summary>
    ''' Keeps the condition for diagnostics. The text passed up is the same for every throw of this
    ''' type.
    ''' </summary>
    Public Sub New(ByVal WindowsPrintMasterCondition As String)
        MyBase.New("WindowsPrintMaster Not Found")
        Me.m_Condition = WindowsPrintMasterCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            ' The same Nothing-or-empty check used in each condition property in this file.
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WindowsPrintMasterOverflowException
    Inherits WindowsPrintMasterException
    ''' <summary>
    ''' Stores the condition describing the overflow, which OverflowCondition returns or replaces
    ''' with the fallback.
    ''' </summary>
    Public Sub New( _
      ByVal WindowsPrintMasterCondition As String)

        MyBase.New("WindowsPrintMaster Overflow")
        Me.m_Condition = WindowsPrintMasterCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWindowsPrintSettingException
    Inherits WindowsPrintSettingException
    ''' <summary>
    ''' Declared in the WindowsPrintMaster region but belongs to the WindowsPrintSetting family
    ''' through its base class.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WindowsPrintSetting")

    End Sub
End Class
#End Region
#Region "WindowsPrintSettingException"
''' <summary>
''' Base of the WindowsPrintSetting family. It is unrelated by inheritance to the WPrintSetting
''' family declared further down, so catching one does not catch the other.
''' </summary>
<Serializable()> _
Public Class WindowsPrintSettingException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WindowsPrintSettingNotFoundException
    Inherits WindowsPrintSettingException
    ''' <summary>
    ''' The condition is set once here, and the property that exposes it is ReadOnly, so it does not
    ''' change after construction.
    ''' </summary>
    Public Sub New(ByVal WindowsPrintSettingCondition As String)
        MyBase.New("WindowsPrintSetting Not Found")
        Me.m_Condition = WindowsPrintSettingCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            ' The same placeholder sentence is returned for every family here, so the placeholder
            ' does not reveal which type raised it.
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WindowsPrintSettingOverflowException
    Inherits WindowsPrintSettingException
    ''' <summary>
    ''' The Overflow variant differs from NotFound only in its fixed text and in the name of the
    ''' property that exposes the condition.
    ''' </summary>
    Public Sub New( _
      ByVal WindowsPrintSettingCondition As String)

        MyBase.New("WindowsPrintSetting Overflow")
        Me.m_Condition = WindowsPrintSettingCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWPrintSettingException
    Inherits WPrintSettingException
    ''' <summary>
    ''' Sits in the WindowsPrintSetting region but inherits WPrintSettingException.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WPrintSetting")

    End Sub
End Class
#End Region
#Region "WPrintSettingException"
''' <summary>
''' Base of the WPrintSetting family. It is a separate tree from WindowsPrintSettingException and
''' from WPrintSettingMessageException.
''' </summary>
<Serializable()> _
Public Class WPrintSettingException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WPrintSettingNotFoundException
    Inherits WPrintSettingException
    ''' <summary>
    ''' The base receives "WPrintSetting Not Found", and the condition is readable only through
    ''' FailedCondition below.
    ''' </summary>
    Public Sub New(ByVal WPrintSettingCondition As String)
        MyBase.New("WPrintSetting Not Found")
        Me.m_Condition = WPrintSettingCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            ' Fallback for a condition that is Nothing or empty, following the same rule as the
            ' sibling families.
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WPrintSettingOverflowException
    Inherits WPrintSettingException
    ''' <summary>
    ''' The condition is stored after the base constructor runs, because VB requires MyBase.New to
    ''' come first.
    ''' </summary>
    Public Sub New( _
      ByVal WPrintSettingCondition As String)

        MyBase.New("WPrintSetting Overflow")
        Me.m_Condition = WPrintSettingCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWPrintSettingMessageException
    Inherits WPrintSettingMessageException
    ''' <summary>
    ''' Declared in the WPrintSetting region, but its base class puts it in the WPrintSettingMessage
    ''' family.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WPrintSettingMessage")

    End Sub
End Class
#End Region
#Region "WPrintSettingMessageException"
''' <summary>
''' Base of the WPrintSettingMessage family. It inherits DShopaidException directly, so a
''' WPrintSettingException handler does not catch it.
''' </summary>
<Serializable()> _
Public Class WPrintSettingMessageException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WPrintSettingMessageNotFoundException
    Inherits WPrintSettingMessageException
    ''' <summary>
    ''' For example, a condition of "MessageId = 3" gives FailedCondition "MessageId = 3", while the
    ''' base text stays "WPrintSettingMessage Not Found".
    ''' </summary>
    Public Sub New(ByVal WPrintSettingMessageCondition As String)
        MyBase.New("WPrintSettingMessage Not Found")
        Me.m_Condition = WPrintSettingMessageCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WPrintSettingMessageOverflowException
    Inherits WPrintSettingMessageException
    ''' <summary>
    ''' Same structure as the NotFound class above. The condition is reported through
    ''' OverflowCondition.
    ''' </summary>
    Public Sub New( _
      ByVal WPrintSettingMessageCondition As String)

        MyBase.New("WPrintSettingMessage Overflow")
        Me.m_Condition = WPrintSettingMessageCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWsConversionAbstractException
    Inherits WsConversionAbstractException
    ''' <summary>
    ''' Placed at the end of the WPrintSettingMessage region, but it inherits
    ''' WsConversionAbstractException.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WsConversionAbstract")

    End Sub
End Class
#End Region
#Region "WsConversionAbstractException"
''' <summary>
''' Base of the WsConversionAbstract family, which is caught independently of the other WsConversion
''' families.
''' </summary>
<Serializable()> _
Public Class WsConversionAbstractException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WsConversionAbstractNotFoundException
    Inherits WsConversionAbstractException
    ''' <summary>
    ''' The condition is held apart from the fixed text, so callers can record exactly which lookup
    ''' found nothing.
    ''' </summary>
    Public Sub New(ByVal WsConversionAbstractCondition As String)
        MyBase.New("WsConversionAbstract Not Found")
        Me.m_Condition = WsConversionAbstractCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            ' Placeholder path for a Nothing or empty condition.
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WsConversionAbstractOverflowException
    Inherits WsConversionAbstractException
    ''' <summary>
    ''' Construction follows the same order as the other Overflow classes: fixed base text first,
    ''' then the condition field.
    ''' </summary>
    Public Sub New( _
      ByVal WsConversionAbstractCondition As String)

        MyBase.New("WsConversionAbstract Overflow")
        Me.m_Condition = WsConversionAbstractCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWsConversionDetailException
    Inherits WsConversionDetailException
    ''' <summary>
    ''' Although it is declared in the WsConversionAbstract region, it derives from
    ''' WsConversionDetailException.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WsConversionDetail")

    End Sub
End Class
#End Region
#Region "WsConversionDetailException"
''' <summary>
''' Base of the WsConversionDetail family. It is not derived from WsConversionAbstractException, so
''' each family needs its own Catch.
''' </summary>
<Serializable()> _
Public Class WsConversionDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WsConversionDetailNotFoundException
    Inherits WsConversionDetailException
    ''' <summary>
    ''' The stored condition is the only per-throw detail, because the text passed up is constant.
    ''' </summary>
    Public Sub New(ByVal WsConversionDetailCondition As String)
        MyBase.New("WsConversionDetail Not Found")
        Me.m_Condition = WsConversionDetailCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WsConversionDetailOverflowException
    Inherits WsConversionDetailException
    ''' <summary>
    ''' OverflowCondition, not FailedCondition, exposes this class's condition, and that matters
    ''' when a handler casts from the family base.
    ''' </summary>
    Public Sub New( _
      ByVal WsConversionDetailCondition As String)

        MyBase.New("WsConversionDetail Overflow")
        Me.m_Condition = WsConversionDetailCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWsConversionStageDetailException
    Inherits WsConversionStageDetailException
    ''' <summary>
    ''' Declared in the WsConversionDetail region, but it inherits WsConversionStageDetailException.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WsConversionStageDetail")

    End Sub
End Class
#End Region
#Region "WsConversionStageDetailException"
''' <summary>
''' Base of the WsConversionStageDetail family. Catching it covers its NotFound, Overflow and
''' NoCurrent subclasses.
''' </summary>
<Serializable()> _
Public Class WsConversionStageDetailException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WsConversionStageDetailNotFoundException
    Inherits WsConversionStageDetailException
    ''' <summary>
    ''' Keeps the caller's condition, for example "StageNo = 4", which FailedCondition returns
    ''' unchanged.
    ''' </summary>
    Public Sub New(ByVal WsConversionStageDetailCondition As String)
        MyBase.New("WsConversionStageDetail Not Found")
        Me.m_Condition = WsConversionStageDetailCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WsConversionStageDetailOverflowException
    Inherits WsConversionStageDetailException
    ''' <summary>
    ''' Same pattern as the other Overflow classes, with fixed text and the condition kept in a
    ''' private field.
    ''' </summary>
    Public Sub New( _
      ByVal WsConversionStageDetailCondition As String)

        MyBase.New("WsConversionStageDetail Overflow")
        Me.m_Condition = WsConversionStageDetailCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentWsConversionStatusException
    Inherits WsConversionStatusException
    ''' <summary>
    ''' Sits in the WsConversionStageDetail region but belongs to the WsConversionStatus family
    ''' through its base.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current WsConversionStatus")

    End Sub
End Class
#End Region
#Region "WsConversionStatusException"
''' <summary>
''' Base of the WsConversionStatus family, derived directly from DShopaidException.
''' </summary>
<Serializable()> _
Public Class WsConversionStatusException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class WsConversionStatusNotFoundException
    Inherits WsConversionStatusException
    ''' <summary>
    ''' The condition is passed in but not appended to the base text, so handlers read it
    ''' separately.
    ''' </summary>
    Public Sub New(ByVal WsConversionStatusCondition As String)
        MyBase.New("WsConversionStatus Not Found")
        Me.m_Condition = WsConversionStatusCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            ' Returned when no usable condition was given, whether it was Nothing or empty.
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class WsConversionStatusOverflowException
    Inherits WsConversionStatusException
    ''' <summary>
    ''' The Overflow counterpart keeps its own copy of the condition field, independent of the
    ''' NotFound class.
    ''' </summary>
    Public Sub New( _
      ByVal WsConversionStatusCondition As String)

        MyBase.New("WsConversionStatus Overflow")
        Me.m_Condition = WsConversionStatusCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentYearEndNumberSeriesException
    Inherits YearEndNumberSeriesException
    ''' <summary>
    ''' Declared in the WsConversionStatus region, but its base is YearEndNumberSeriesException.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current YearEndNumberSeries")

    End Sub
End Class
#End Region
#Region "YearEndNumberSeriesException"
''' <summary>
''' Base of the YearEndNumberSeries family. It is separate from the YearEndPreProcess family that
''' follows.
''' </summary>
<Serializable()> _
Public Class YearEndNumberSeriesException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class YearEndNumberSeriesNotFoundException
    Inherits YearEndNumberSeriesException
    ''' <summary>
    ''' A condition such as "Series = 'INV'" is returned by FailedCondition, while the base text
    ''' stays "YearEndNumberSeries Not Found".
    ''' </summary>
    Public Sub New(ByVal YearEndNumberSeriesCondition As String)
        MyBase.New("YearEndNumberSeries Not Found")
        Me.m_Condition = YearEndNumberSeriesCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class YearEndNumberSeriesOverflowException
    Inherits YearEndNumberSeriesException
    ''' <summary>
    ''' Same construction order as the other Overflow classes: base text, then the condition.
    ''' </summary>
    Public Sub New( _
      ByVal YearEndNumberSeriesCondition As String)

        MyBase.New("YearEndNumberSeries Overflow")
        Me.m_Condition = YearEndNumberSeriesCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class NoCurrentYearEndPreProcessException
    Inherits YearEndPreProcessException
    ''' <summary>
    ''' Placed in the YearEndNumberSeries region, but it inherits YearEndPreProcessException and is
    ''' caught with that family.
    ''' </summary>
    Public Sub New()
        MyBase.New("No Current YearEndPreProcess")

    End Sub
End Class
#End Region
#Region "YearEndPreProcessException"
''' <summary>
''' Base of the YearEndPreProcess family. Its NoCurrent subclass appears in the preceding region, so
''' no NoCurrent class follows this region.
''' </summary>
<Serializable()> _
Public Class YearEndPreProcessException
    Inherits DShopaidException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
'-------------------------------
<Serializable()> _
Public Class YearEndPreProcessNotFoundException
    Inherits YearEndPreProcessException
    ''' <summary>
    ''' Stores the condition for FailedCondition. The base receives only the fixed
    ''' "YearEndPreProcess Not Found".
    ''' </summary>
    Public Sub New(ByVal YearEndPreProcessCondition As String)
        MyBase.New("YearEndPreProcess Not Found")
        Me.m_Condition = YearEndPreProcessCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property FailedCondition() As String
        Get
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
<Serializable()> _
Public Class YearEndPreProcessOverflowException
    Inherits YearEndPreProcessException
    ''' <summary>
    ''' Last Overflow class in the file. Like the others, it exposes its condition only through
    ''' OverflowCondition.
    ''' </summary>
    Public Sub New( _
      ByVal YearEndPreProcessCondition As String)

        MyBase.New("YearEndPreProcess Overflow")
        Me.m_Condition = YearEndPreProcessCondition
    End Sub
    '-------------------------------
    Private m_Condition As String
    Public ReadOnly Property OverflowCondition() As String
        Get
            ' An empty or Nothing condition falls through to the fallback sentence, as in every
            ' condition property above.
            If Me.m_Condition <> "" Then
                Return Me.m_Condition
            End If
            Return "Condition not specified in the exception"
        End Get
    End Property

End Class
'--------------------------------
#End Region
