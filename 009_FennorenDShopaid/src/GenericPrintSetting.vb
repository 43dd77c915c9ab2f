' Maps one row of the PrintSettings table onto an object whose fields mirror its columns, for
' derived classes to build on. Loading goes through SetFieldValuesToFieldMembers, which copies
' each non-null column of an IDataReader straight into the matching m_ field and does no change
' tracking. Changes go through the property setters. Each setter stores the value, then records
' the column name in DirtyFields and the value in AssignmentParams under "@param_" plus the column
' name; both collections come from the base GenericWrapper. Every getter and setter first checks
' the inherited IsAffected flag and throws NoCurrentPrintSettingException when it is True, so no
' value can be read or changed in that state.
Imports System.Data
''' <summary>
''' The class is Serializable and MustInherit, and both constructors are Protected, so an instance
''' only exists through a derived class. That class passes its connection, and optionally a
''' condition, up to this level, which then fixes Table to "PrintSettings".
''' </summary>
<Serializable()> _
Public MustInherit Class GenericPrintSetting
    Inherits GenericWrapper

#Region " Field Members "
    ''' <summary>
    ''' Only two paths write the backing fields below: SetFieldValuesToFieldMembers from a reader,
    ''' which skips any column that is DBNull, and the property setters. Until one of them runs,
    ''' each field holds its type default: 0 for numbers, Nothing for strings and False for
    ''' Booleans.
    ''' </summary>
    Private m_SettingNo As Int32
    ''' <summary>
    ''' Byte fields such as this one hold 0 through 255. If a reader value falls outside that range,
    ''' the CType in SetFieldValuesToFieldMembers throws OverflowException instead of wrapping, so
    ''' 256 fails rather than becoming 0.
    ''' </summary>
    Private m_Part As Byte
    Private m_ModuleName As String
    Private m_SettingName As String
    Private m_OrderInDetailSection As Byte
    Private m_OrderBy As Byte
    ''' <summary>
    ''' Paper sizes, and the margins further down, are Double, so fractional values survive a load
    ''' and a set unchanged. The class applies no unit, sign or range check to any of them.
    ''' </summary>
    Private m_PaperHeight As Double
    Private m_PaperWidth As Double
    ''' <summary>
    ''' CPI is the only Int32 among the CPI-named fields. The per-section ones (HeaderMessageCpi,
    ''' DetailMessageCpi, FooterMessageCpi, OrgNameCpi, SectionMessageCpi, CopyMessageCpi) are Byte,
    ''' so they top out at 255.
    ''' </summary>
    Private m_CPI As Int32
    ''' <summary>
    ''' The nine Controls, Properties and Values strings, three per section, are held as opaque
    ''' text. Nothing in this class splits, counts or validates them, so any format they follow
    ''' belongs to whatever reads them.
    ''' </summary>
    Private m_HeaderControls As String
    Private m_HeaderProperties As String
    Private m_HeaderValues As String
    Private m_DetailControls As String
    Private m_DetailProperties As String
    Private m_DetailValues As String
    Private m_FooterControls As String
    Private m_FooterProperties As String
    Private m_FooterValues As String
    ''' <summary>
    ''' Line counts, skip counts and feed amounts are Int32. Unlike the Byte counts kept for the
    ''' section message, they accept negative numbers and values above 255 without complaint.
    ''' </summary>
    Private m_LinesInHeader As Int32
    Private m_LinesInDetail As Int32
    Private m_LinesInFooter As Int32
    Private m_SkipLinesAtTop As Int32
    Private m_SkipLinesAtBotton As Int32
    Private m_ForwardFeed As Int32
    Private m_ReverseFeed As Int32
    Private m_HeaderMessage1 As String
    Private m_HeaderMessage2 As String
    Private m_HeaderMessage3 As String
    Private m_FooterMessage1 As String
    Private m_FooterMessage2 As String
    Private m_FooterMessage3 As String
    Private m_DetailMessage1 As String
    Private m_HeaderStyle As Byte
    Private m_FooterStyle As Byte
    Private m_DetailStyle As Byte
    Private m_HeaderAlign As Byte
    Private m_FooterAlign As Byte
    Private m_DetailAlign As Byte
    ''' <summary>
    ''' The three Repeat flags are Boolean. On load, CType turns a numeric column into False for 0
    ''' and True for any other number, so 2 and 1 both come back as True.
    ''' </summary>
    Private m_HeaderSectionRepeat As Boolean
    Private m_HeaderMessageRepeat As Boolean
    Private m_DetailMessageRepeat As Boolean
    Private m_HeaderMessageCpi As Byte
    Private m_DetailMessageCpi As Byte
    Private m_FooterMessageCpi As Byte
    ''' <summary>
    ''' PrintOrgName and the org-name and acknowledgement settings after it are Byte rather than
    ''' Boolean, so each can hold up to 256 distinct codes. This class stores them without
    ''' interpreting any value.
    ''' </summary>
    Private m_PrintOrgName As Byte
    Private m_OrgNameRepeat As Byte
    Private m_OrgNameStyle As Byte
    Private m_OrgNameAlign As Byte
    Private m_OrgNameCpi As Byte
    Private m_PrintAcknowledgement As Byte
    Private m_AcknowledgementPosition As Byte
    Private m_AcknowledgementRepeatType As Byte
    Private m_AcknowledgementType As Byte
    Private m_SectionMessage As String
    Private m_SectionMessageStyle As Byte
    Private m_SectionMessageAlign As Byte
    ''' <summary>
    ''' The lines before and after the section message are Byte, so each is capped at 255, whereas
    ''' the header, detail and footer line counts above are Int32.
    ''' </summary>
    Private m_LinesBeforeSectionMessage As Byte
    Private m_LinesAfterSectionMessage As Byte
    Private m_SectionMessageCpi As Byte
    Private m_TopMargin As Double
    Private m_LeftMargin As Double
    Private m_BottomMargin As Double
    ''' <summary>
    ''' The three OrgAddress settings are String, while the matching OrgName settings are Byte. When
    ''' a numeric column is read into one of these strings, CType converts it to its text form, so 2
    ''' becomes "2".
    ''' </summary>
    Private m_OrgAddressStyle As String
    Private m_OrgAddressAlign As String
    Private m_OrgAddressCpi As String
    ''' <summary>
    ''' DocumentId is Int32 like SettingNo. This class gives neither of them any key or lookup role;
    ''' both are loaded and set like every other column.
    ''' </summary>
    Private m_DocumentId As Int32
    Private m_DoNotPrint As Byte
    Private m_PrintAbstract As Byte
    Private m_PaperFormat As Byte
    Private m_IndicateCopy As Byte
    ''' <summary>
    ''' CopyMessage is the only string in the copy group; its align, style and cpi companions are
    ''' Byte.
    ''' </summary>
    Private m_CopyMessage As String
    Private m_CopyMessageAlign As Byte
    Private m_CopyMessageStyle As Byte
    Private m_CopyMessageCpi As Byte
    Private m_PrintTextFormat As Byte
    Private m_PrintPrePurInfo As Byte
#End Region

#Region " Properties "
    ''' <summary>
    ''' The getter returns the field only while IsAffected is False and throws otherwise, so a
    ''' caller cannot probe values in the affected state. Every property in this class repeats this
    ''' guard in both accessors.
    ''' </summary>
    Public Property SettingNo() As Int32
        Get
            If Not IsAffected Then
                Return m_SettingNo
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            ' Order matters here. The ExpressionParams probe runs before anything is written, so
            ' when "@param_SettingNo" is already present the throw leaves m_SettingNo, DirtyFields
            ' and AssignmentParams exactly as they were.
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_SettingNo") Then Throw New ExpressionFoundException("SettingNo")
                m_SettingNo = Value
                ' DirtyFields is written under the plain column name and AssignmentParams under
                ' "@param_" plus that name. A second assignment to SettingNo therefore reuses the
                ' same two keys rather than adding new ones.
                DirtyFields("SettingNo") = "SettingNo"
                AssignmentParams("@param_SettingNo") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property Part() As Byte
        Get
            If Not IsAffected Then
                Return m_Part
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_Part") Then Throw New ExpressionFoundException("Part")
                m_Part = Value
                DirtyFields("Part") = "Part"
                AssignmentParams("@param_Part") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property ModuleName() As String
        Get
            If Not IsAffected Then
                Return m_ModuleName
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_ModuleName") Then Throw New ExpressionFoundException("ModuleName")
                m_ModuleName = Value
                DirtyFields("ModuleName") = "ModuleName"
                AssignmentParams("@param_ModuleName") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SettingName comes from the SettingName column on load. When that column is DBNull the load
    ''' skips it, so a field that already held text from an earlier load or set keeps that text.
    ''' </summary>
    Public Property SettingName() As String
        Get
            If Not IsAffected Then
                Return m_SettingName
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_SettingName") Then Throw New ExpressionFoundException("SettingName")
                m_SettingName = Value
                DirtyFields("SettingName") = "SettingName"
                AssignmentParams("@param_SettingName") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reading OrderInDetailSection after IsAffected becomes True throws, even though
    ''' m_OrderInDetailSection still holds its last value; the guard never clears the field.
    ''' </summary>
    Public Property OrderInDetailSection() As Byte
        Get
            If Not IsAffected Then
                Return m_OrderInDetailSection
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrderInDetailSection") Then Throw New ExpressionFoundException("OrderInDetailSection")
                m_OrderInDetailSection = Value
                DirtyFields("OrderInDetailSection") = "OrderInDetailSection"
                AssignmentParams("@param_OrderInDetailSection") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property OrderBy() As Byte
        Get
            If Not IsAffected Then
                Return m_OrderBy
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrderBy") Then Throw New ExpressionFoundException("OrderBy")
                m_OrderBy = Value
                DirtyFields("OrderBy") = "OrderBy"
                AssignmentParams("@param_OrderBy") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PaperHeight takes any Double. Nothing checks that it is positive or larger than the margins,
    ''' so PaperHeight = 0 is stored and queued as 0.
    ''' </summary>
    Public Property PaperHeight() As Double
        Get
            If Not IsAffected Then
                Return m_PaperHeight
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_PaperHeight") Then Throw New ExpressionFoundException("PaperHeight")
                m_PaperHeight = Value
                DirtyFields("PaperHeight") = "PaperHeight"
                AssignmentParams("@param_PaperHeight") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PaperWidth is independent of PaperHeight. Setting one does not mark the other dirty, so only
    ''' a dimension actually assigned ends up in DirtyFields and AssignmentParams.
    ''' </summary>
    Public Property PaperWidth() As Double
        Get
            If Not IsAffected Then
                Return m_PaperWidth
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_PaperWidth") Then Throw New ExpressionFoundException("PaperWidth")
                m_PaperWidth = Value
                DirtyFields("PaperWidth") = "PaperWidth"
                AssignmentParams("@param_PaperWidth") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CPI is Int32. On load, a fractional column value is rounded by the VB conversion, which
    ''' rounds halves to even, so 12.5 becomes 12 and 13.5 becomes 14.
    ''' </summary>
    Public Property CPI() As Int32
        Get
            If Not IsAffected Then
                Return m_CPI
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_CPI") Then Throw New ExpressionFoundException("CPI")
                m_CPI = Value
                DirtyFields("CPI") = "CPI"
                AssignmentParams("@param_CPI") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderControls is the first of three header strings, and each has its own setter. Changing
    ''' HeaderControls alone marks only "HeaderControls" dirty; nothing here keeps it in step with
    ''' HeaderProperties or HeaderValues.
    ''' </summary>
    Public Property HeaderControls() As String
        Get
            If Not IsAffected Then
                Return m_HeaderControls
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderControls") Then Throw New ExpressionFoundException("HeaderControls")
                m_HeaderControls = Value
                DirtyFields("HeaderControls") = "HeaderControls"
                AssignmentParams("@param_HeaderControls") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property HeaderProperties() As String
        Get
            If Not IsAffected Then
                Return m_HeaderProperties
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderProperties") Then Throw New ExpressionFoundException("HeaderProperties")
                m_HeaderProperties = Value
                DirtyFields("HeaderProperties") = "HeaderProperties"
                AssignmentParams("@param_HeaderProperties") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter does not inspect the text. An empty string stays empty and is queued as such,
    ''' which keeps it distinct from Nothing.
    ''' </summary>
    Public Property HeaderValues() As String
        Get
            If Not IsAffected Then
                Return m_HeaderValues
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderValues") Then Throw New ExpressionFoundException("HeaderValues")
                m_HeaderValues = Value
                DirtyFields("HeaderValues") = "HeaderValues"
                AssignmentParams("@param_HeaderValues") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property DetailControls() As String
        Get
            If Not IsAffected Then
                Return m_DetailControls
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DetailControls") Then Throw New ExpressionFoundException("DetailControls")
                m_DetailControls = Value
                DirtyFields("DetailControls") = "DetailControls"
                AssignmentParams("@param_DetailControls") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' A value loaded from the DetailProperties column is not marked dirty. An unchanged
    ''' DetailProperties therefore never reaches AssignmentParams unless it is assigned again
    ''' through this setter.
    ''' </summary>
    Public Property DetailProperties() As String
        Get
            If Not IsAffected Then
                Return m_DetailProperties
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DetailProperties") Then Throw New ExpressionFoundException("DetailProperties")
                m_DetailProperties = Value
                DirtyFields("DetailProperties") = "DetailProperties"
                AssignmentParams("@param_DetailProperties") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning the text DetailValues already holds still marks it dirty and queues it again,
    ''' because the setter never compares the old and new values.
    ''' </summary>
    Public Property DetailValues() As String
        Get
            If Not IsAffected Then
                Return m_DetailValues
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DetailValues") Then Throw New ExpressionFoundException("DetailValues")
                m_DetailValues = Value
                DirtyFields("DetailValues") = "DetailValues"
                AssignmentParams("@param_DetailValues") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FooterControls is the footer member of the Controls trio. Like HeaderControls and
    ''' DetailControls, it is loaded only when its column is not DBNull.
    ''' </summary>
    Public Property FooterControls() As String
        Get
            If Not IsAffected Then
                Return m_FooterControls
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterControls") Then Throw New ExpressionFoundException("FooterControls")
                m_FooterControls = Value
                DirtyFields("FooterControls") = "FooterControls"
                AssignmentParams("@param_FooterControls") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FooterProperties follows the same guard order as every setter: the IsAffected check, then
    ''' the ExpressionParams probe, then the field, DirtyFields and AssignmentParams writes.
    ''' </summary>
    Public Property FooterProperties() As String
        Get
            If Not IsAffected Then
                Return m_FooterProperties
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterProperties") Then Throw New ExpressionFoundException("FooterProperties")
                m_FooterProperties = Value
                DirtyFields("FooterProperties") = "FooterProperties"
                AssignmentParams("@param_FooterProperties") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FooterValues is the last of the nine section strings. Its column is read in the same header,
    ''' detail, footer order that the fields are declared in.
    ''' </summary>
    Public Property FooterValues() As String
        Get
            If Not IsAffected Then
                Return m_FooterValues
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterValues") Then Throw New ExpressionFoundException("FooterValues")
                m_FooterValues = Value
                DirtyFields("FooterValues") = "FooterValues"
                AssignmentParams("@param_FooterValues") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LinesInHeader is Int32 with no lower bound here. LinesInHeader = -1 is stored and queued as
    ''' -1, and any check on it is left to the code that consumes the setting.
    ''' </summary>
    Public Property LinesInHeader() As Int32
        Get
            If Not IsAffected Then
                Return m_LinesInHeader
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_LinesInHeader") Then Throw New ExpressionFoundException("LinesInHeader")
                m_LinesInHeader = Value
                DirtyFields("LinesInHeader") = "LinesInHeader"
                AssignmentParams("@param_LinesInHeader") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LinesInDetail is set and loaded independently of LinesInHeader and LinesInFooter. The class
    ''' never adds the three or compares their sum with the paper height.
    ''' </summary>
    Public Property LinesInDetail() As Int32
        Get
            If Not IsAffected Then
                Return m_LinesInDetail
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_LinesInDetail") Then Throw New ExpressionFoundException("LinesInDetail")
                m_LinesInDetail = Value
                DirtyFields("LinesInDetail") = "LinesInDetail"
                AssignmentParams("@param_LinesInDetail") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LinesInFooter is loaded from the LinesInFooter column with CType to Int32. A value of
    ''' 2,147,483,648 or more in the reader throws OverflowException during the load.
    ''' </summary>
    Public Property LinesInFooter() As Int32
        Get
            If Not IsAffected Then
                Return m_LinesInFooter
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_LinesInFooter") Then Throw New ExpressionFoundException("LinesInFooter")
                m_LinesInFooter = Value
                DirtyFields("LinesInFooter") = "LinesInFooter"
                AssignmentParams("@param_LinesInFooter") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SkipLinesAtTop is kept separate from TopMargin: one is an Int32 line count, the other a
    ''' Double. Setting one has no effect on the other.
    ''' </summary>
    Public Property SkipLinesAtTop() As Int32
        Get
            If Not IsAffected Then
                Return m_SkipLinesAtTop
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_SkipLinesAtTop") Then Throw New ExpressionFoundException("SkipLinesAtTop")
                m_SkipLinesAtTop = Value
                DirtyFields("SkipLinesAtTop") = "SkipLinesAtTop"
                AssignmentParams("@param_SkipLinesAtTop") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property SkipLinesAtBotton() As Int32
        Get
            If Not IsAffected Then
                Return m_SkipLinesAtBotton
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_SkipLinesAtBotton") Then Throw New ExpressionFoundException("SkipLinesAtBotton")
                m_SkipLinesAtBotton = Value
                DirtyFields("SkipLinesAtBotton") = "SkipLinesAtBotton"
                AssignmentParams("@param_SkipLinesAtBotton") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ForwardFeed is an Int32 amount stored as given. A setter call with 0 is still recorded as a
    ''' change, so 0 is not treated as "unset".
    ''' </summary>
    Public Property ForwardFeed() As Int32
        Get
            If Not IsAffected Then
                Return m_ForwardFeed
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_ForwardFeed") Then Throw New ExpressionFoundException("ForwardFeed")
                m_ForwardFeed = Value
                DirtyFields("ForwardFeed") = "ForwardFeed"
                AssignmentParams("@param_ForwardFeed") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ForwardFeed and ReverseFeed are kept as two separate values and never netted against each
    ''' other. Values of 3 and 2 stay 3 and 2; they do not become 1.
    ''' </summary>
    Public Property ReverseFeed() As Int32
        Get
            If Not IsAffected Then
                Return m_ReverseFeed
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_ReverseFeed") Then Throw New ExpressionFoundException("ReverseFeed")
                m_ReverseFeed = Value
                DirtyFields("ReverseFeed") = "ReverseFeed"
                AssignmentParams("@param_ReverseFeed") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderMessage1 is the first of three numbered header messages. Each has its own field,
    ''' column and keys, so clearing one by setting Nothing leaves the other two as they were.
    ''' </summary>
    Public Property HeaderMessage1() As String
        Get
            If Not IsAffected Then
                Return m_HeaderMessage1
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderMessage1") Then Throw New ExpressionFoundException("HeaderMessage1")
                m_HeaderMessage1 = Value
                DirtyFields("HeaderMessage1") = "HeaderMessage1"
                AssignmentParams("@param_HeaderMessage1") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderMessage2 is loaded from its own column; a DBNull there leaves m_HeaderMessage2
    ''' unchanged even when HeaderMessage1 and HeaderMessage3 do load.
    ''' </summary>
    Public Property HeaderMessage2() As String
        Get
            If Not IsAffected Then
                Return m_HeaderMessage2
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderMessage2") Then Throw New ExpressionFoundException("HeaderMessage2")
                m_HeaderMessage2 = Value
                DirtyFields("HeaderMessage2") = "HeaderMessage2"
                AssignmentParams("@param_HeaderMessage2") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property HeaderMessage3() As String
        Get
            If Not IsAffected Then
                Return m_HeaderMessage3
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderMessage3") Then Throw New ExpressionFoundException("HeaderMessage3")
                m_HeaderMessage3 = Value
                DirtyFields("HeaderMessage3") = "HeaderMessage3"
                AssignmentParams("@param_HeaderMessage3") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FooterMessage1 opens the footer's three numbered messages, which follow the same layout as
    ''' the header's.
    ''' </summary>
    Public Property FooterMessage1() As String
        Get
            If Not IsAffected Then
                Return m_FooterMessage1
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterMessage1") Then Throw New ExpressionFoundException("FooterMessage1")
                m_FooterMessage1 = Value
                DirtyFields("FooterMessage1") = "FooterMessage1"
                AssignmentParams("@param_FooterMessage1") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property FooterMessage2() As String
        Get
            If Not IsAffected Then
                Return m_FooterMessage2
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterMessage2") Then Throw New ExpressionFoundException("FooterMessage2")
                m_FooterMessage2 = Value
                DirtyFields("FooterMessage2") = "FooterMessage2"
                AssignmentParams("@param_FooterMessage2") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FooterMessage3 is the last numbered footer message; any text, including an empty string, is
    ''' stored without inspection.
    ''' </summary>
    Public Property FooterMessage3() As String
        Get
            If Not IsAffected Then
                Return m_FooterMessage3
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterMessage3") Then Throw New ExpressionFoundException("FooterMessage3")
                m_FooterMessage3 = Value
                DirtyFields("FooterMessage3") = "FooterMessage3"
                AssignmentParams("@param_FooterMessage3") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The detail section has a single numbered message, DetailMessage1, against three each for the
    ''' header and footer.
    ''' </summary>
    Public Property DetailMessage1() As String
        Get
            If Not IsAffected Then
                Return m_DetailMessage1
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DetailMessage1") Then Throw New ExpressionFoundException("DetailMessage1")
                m_DetailMessage1 = Value
                DirtyFields("DetailMessage1") = "DetailMessage1"
                AssignmentParams("@param_DetailMessage1") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property HeaderStyle() As Byte
        Get
            If Not IsAffected Then
                Return m_HeaderStyle
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderStyle") Then Throw New ExpressionFoundException("HeaderStyle")
                m_HeaderStyle = Value
                DirtyFields("HeaderStyle") = "HeaderStyle"
                AssignmentParams("@param_HeaderStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FooterStyle is independent of HeaderStyle and DetailStyle; each section's style is tracked
    ''' under its own key.
    ''' </summary>
    Public Property FooterStyle() As Byte
        Get
            If Not IsAffected Then
                Return m_FooterStyle
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterStyle") Then Throw New ExpressionFoundException("FooterStyle")
                m_FooterStyle = Value
                DirtyFields("FooterStyle") = "FooterStyle"
                AssignmentParams("@param_FooterStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DetailStyle is loaded from the DetailStyle column. A reader value above 255, or a negative
    ''' one, makes the Byte conversion throw during the load.
    ''' </summary>
    Public Property DetailStyle() As Byte
        Get
            If Not IsAffected Then
                Return m_DetailStyle
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DetailStyle") Then Throw New ExpressionFoundException("DetailStyle")
                m_DetailStyle = Value
                DirtyFields("DetailStyle") = "DetailStyle"
                AssignmentParams("@param_DetailStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderAlign is a Byte code, while OrgAddressAlign further down is a String. Code that copies
    ''' one align setting into the other has to convert between the two types.
    ''' </summary>
    Public Property HeaderAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_HeaderAlign
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderAlign") Then Throw New ExpressionFoundException("HeaderAlign")
                m_HeaderAlign = Value
                DirtyFields("HeaderAlign") = "HeaderAlign"
                AssignmentParams("@param_HeaderAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FooterAlign is stored and queued as given, with no check against any set of allowed codes.
    ''' </summary>
    Public Property FooterAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_FooterAlign
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterAlign") Then Throw New ExpressionFoundException("FooterAlign")
                m_FooterAlign = Value
                DirtyFields("FooterAlign") = "FooterAlign"
                AssignmentParams("@param_FooterAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DetailAlign completes the per-section align trio. Like all setters, it records the change
    ''' only after the ExpressionParams probe passes.
    ''' </summary>
    Public Property DetailAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_DetailAlign
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DetailAlign") Then Throw New ExpressionFoundException("DetailAlign")
                m_DetailAlign = Value
                DirtyFields("DetailAlign") = "DetailAlign"
                AssignmentParams("@param_DetailAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderSectionRepeat is Boolean, so AssignmentParams receives True or False rather than a
    ''' Byte code like the one OrgNameRepeat carries.
    ''' </summary>
    Public Property HeaderSectionRepeat() As Boolean
        Get
            If Not IsAffected Then
                Return m_HeaderSectionRepeat
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderSectionRepeat") Then Throw New ExpressionFoundException("HeaderSectionRepeat")
                m_HeaderSectionRepeat = Value
                DirtyFields("HeaderSectionRepeat") = "HeaderSectionRepeat"
                AssignmentParams("@param_HeaderSectionRepeat") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderMessageRepeat is separate from HeaderSectionRepeat; setting one marks only its own key
    ''' dirty.
    ''' </summary>
    Public Property HeaderMessageRepeat() As Boolean
        Get
            If Not IsAffected Then
                Return m_HeaderMessageRepeat
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderMessageRepeat") Then Throw New ExpressionFoundException("HeaderMessageRepeat")
                m_HeaderMessageRepeat = Value
                DirtyFields("HeaderMessageRepeat") = "HeaderMessageRepeat"
                AssignmentParams("@param_HeaderMessageRepeat") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DetailMessageRepeat is loaded with CType to Boolean. A column value of "True" or "False" as
    ''' text also converts, while other text throws InvalidCastException.
    ''' </summary>
    Public Property DetailMessageRepeat() As Boolean
        Get
            If Not IsAffected Then
                Return m_DetailMessageRepeat
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DetailMessageRepeat") Then Throw New ExpressionFoundException("DetailMessageRepeat")
                m_DetailMessageRepeat = Value
                DirtyFields("DetailMessageRepeat") = "DetailMessageRepeat"
                AssignmentParams("@param_DetailMessageRepeat") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderMessageCpi is Byte, so it is limited to 255, unlike the Int32 CPI property; a CPI of
    ''' 300 could not be copied into it unchanged.
    ''' </summary>
    Public Property HeaderMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_HeaderMessageCpi
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_HeaderMessageCpi") Then Throw New ExpressionFoundException("HeaderMessageCpi")
                m_HeaderMessageCpi = Value
                DirtyFields("HeaderMessageCpi") = "HeaderMessageCpi"
                AssignmentParams("@param_HeaderMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DetailMessageCpi is stored as a Byte code, independent of CPI; changing CPI does not touch
    ''' it.
    ''' </summary>
    Public Property DetailMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_DetailMessageCpi
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DetailMessageCpi") Then Throw New ExpressionFoundException("DetailMessageCpi")
                m_DetailMessageCpi = Value
                DirtyFields("DetailMessageCpi") = "DetailMessageCpi"
                AssignmentParams("@param_DetailMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property FooterMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_FooterMessageCpi
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_FooterMessageCpi") Then Throw New ExpressionFoundException("FooterMessageCpi")
                m_FooterMessageCpi = Value
                DirtyFields("FooterMessageCpi") = "FooterMessageCpi"
                AssignmentParams("@param_FooterMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintOrgName is a Byte, not a Boolean, so values other than 0 and 1 are stored as they are.
    ''' Anything reading it decides what each value means.
    ''' </summary>
    Public Property PrintOrgName() As Byte
        Get
            If Not IsAffected Then
                Return m_PrintOrgName
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_PrintOrgName") Then Throw New ExpressionFoundException("PrintOrgName")
                m_PrintOrgName = Value
                DirtyFields("PrintOrgName") = "PrintOrgName"
                AssignmentParams("@param_PrintOrgName") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property OrgNameRepeat() As Byte
        Get
            If Not IsAffected Then
                Return m_OrgNameRepeat
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrgNameRepeat") Then Throw New ExpressionFoundException("OrgNameRepeat")
                m_OrgNameRepeat = Value
                DirtyFields("OrgNameRepeat") = "OrgNameRepeat"
                AssignmentParams("@param_OrgNameRepeat") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrgNameStyle is a Byte code, while OrgAddressStyle is a String, even though both are
    ''' per-element style settings.
    ''' </summary>
    Public Property OrgNameStyle() As Byte
        Get
            If Not IsAffected Then
                Return m_OrgNameStyle
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrgNameStyle") Then Throw New ExpressionFoundException("OrgNameStyle")
                m_OrgNameStyle = Value
                DirtyFields("OrgNameStyle") = "OrgNameStyle"
                AssignmentParams("@param_OrgNameStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrgNameAlign is loaded from the OrgNameAlign column and skipped when that column is DBNull,
    ''' keeping whatever m_OrgNameAlign held before.
    ''' </summary>
    Public Property OrgNameAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_OrgNameAlign
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrgNameAlign") Then Throw New ExpressionFoundException("OrgNameAlign")
                m_OrgNameAlign = Value
                DirtyFields("OrgNameAlign") = "OrgNameAlign"
                AssignmentParams("@param_OrgNameAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrgNameCpi is Byte, set and loaded independently of both CPI and the per-section message CPI
    ''' values.
    ''' </summary>
    Public Property OrgNameCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_OrgNameCpi
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrgNameCpi") Then Throw New ExpressionFoundException("OrgNameCpi")
                m_OrgNameCpi = Value
                DirtyFields("OrgNameCpi") = "OrgNameCpi"
                AssignmentParams("@param_OrgNameCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintAcknowledgement is a Byte flag-like code. The class does not require
    ''' AcknowledgementPosition or AcknowledgementType to be set when it is.
    ''' </summary>
    Public Property PrintAcknowledgement() As Byte
        Get
            If Not IsAffected Then
                Return m_PrintAcknowledgement
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_PrintAcknowledgement") Then Throw New ExpressionFoundException("PrintAcknowledgement")
                m_PrintAcknowledgement = Value
                DirtyFields("PrintAcknowledgement") = "PrintAcknowledgement"
                AssignmentParams("@param_PrintAcknowledgement") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AcknowledgementPosition is stored without reference to PrintAcknowledgement, so a position
    ''' can be recorded even while printing of it is off.
    ''' </summary>
    Public Property AcknowledgementPosition() As Byte
        Get
            If Not IsAffected Then
                Return m_AcknowledgementPosition
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_AcknowledgementPosition") Then Throw New ExpressionFoundException("AcknowledgementPosition")
                m_AcknowledgementPosition = Value
                DirtyFields("AcknowledgementPosition") = "AcknowledgementPosition"
                AssignmentParams("@param_AcknowledgementPosition") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AcknowledgementRepeatType is a Byte code, unlike the Boolean repeat flags for header and
    ''' detail, so it can express more than two repeat modes.
    ''' </summary>
    Public Property AcknowledgementRepeatType() As Byte
        Get
            If Not IsAffected Then
                Return m_AcknowledgementRepeatType
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_AcknowledgementRepeatType") Then Throw New ExpressionFoundException("AcknowledgementRepeatType")
                m_AcknowledgementRepeatType = Value
                DirtyFields("AcknowledgementRepeatType") = "AcknowledgementRepeatType"
                AssignmentParams("@param_AcknowledgementRepeatType") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' AcknowledgementType is the last of the acknowledgement group. Each of its four members is
    ''' tracked separately in DirtyFields.
    ''' </summary>
    Public Property AcknowledgementType() As Byte
        Get
            If Not IsAffected Then
                Return m_AcknowledgementType
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_AcknowledgementType") Then Throw New ExpressionFoundException("AcknowledgementType")
                m_AcknowledgementType = Value
                DirtyFields("AcknowledgementType") = "AcknowledgementType"
                AssignmentParams("@param_AcknowledgementType") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SectionMessage is a single string with its own style, align, spacing and CPI settings below,
    ''' parallel to the copy-message group further on.
    ''' </summary>
    Public Property SectionMessage() As String
        Get
            If Not IsAffected Then
                Return m_SectionMessage
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_SectionMessage") Then Throw New ExpressionFoundException("SectionMessage")
                m_SectionMessage = Value
                DirtyFields("SectionMessage") = "SectionMessage"
                AssignmentParams("@param_SectionMessage") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property SectionMessageStyle() As Byte
        Get
            If Not IsAffected Then
                Return m_SectionMessageStyle
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_SectionMessageStyle") Then Throw New ExpressionFoundException("SectionMessageStyle")
                m_SectionMessageStyle = Value
                DirtyFields("SectionMessageStyle") = "SectionMessageStyle"
                AssignmentParams("@param_SectionMessageStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SectionMessageAlign is stored independently of the other align settings; changing
    ''' HeaderAlign does not change it.
    ''' </summary>
    Public Property SectionMessageAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_SectionMessageAlign
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_SectionMessageAlign") Then Throw New ExpressionFoundException("SectionMessageAlign")
                m_SectionMessageAlign = Value
                DirtyFields("SectionMessageAlign") = "SectionMessageAlign"
                AssignmentParams("@param_SectionMessageAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LinesBeforeSectionMessage is Byte, so at most 255 lines. A caller holding an Int32 count
    ''' such as 300 has to narrow it, and the narrowing fails.
    ''' </summary>
    Public Property LinesBeforeSectionMessage() As Byte
        Get
            If Not IsAffected Then
                Return m_LinesBeforeSectionMessage
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_LinesBeforeSectionMessage") Then Throw New ExpressionFoundException("LinesBeforeSectionMessage")
                m_LinesBeforeSectionMessage = Value
                DirtyFields("LinesBeforeSectionMessage") = "LinesBeforeSectionMessage"
                AssignmentParams("@param_LinesBeforeSectionMessage") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LinesAfterSectionMessage pairs with LinesBeforeSectionMessage, but the class does not tie
    ''' them together; either may be 0 while the other is not.
    ''' </summary>
    Public Property LinesAfterSectionMessage() As Byte
        Get
            If Not IsAffected Then
                Return m_LinesAfterSectionMessage
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_LinesAfterSectionMessage") Then Throw New ExpressionFoundException("LinesAfterSectionMessage")
                m_LinesAfterSectionMessage = Value
                DirtyFields("LinesAfterSectionMessage") = "LinesAfterSectionMessage"
                AssignmentParams("@param_LinesAfterSectionMessage") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SectionMessageCpi is a Byte code loaded from its own column; DBNull leaves the current value
    ''' in place.
    ''' </summary>
    Public Property SectionMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_SectionMessageCpi
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_SectionMessageCpi") Then Throw New ExpressionFoundException("SectionMessageCpi")
                m_SectionMessageCpi = Value
                DirtyFields("SectionMessageCpi") = "SectionMessageCpi"
                AssignmentParams("@param_SectionMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Margins are Double and not linked to PaperHeight or PaperWidth. Nothing checks that
    ''' TopMargin plus BottomMargin fits the height, so values of 5 and 5 on a height of 8 are
    ''' accepted.
    ''' </summary>
    Public Property TopMargin() As Double
        Get
            If Not IsAffected Then
                Return m_TopMargin
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_TopMargin") Then Throw New ExpressionFoundException("TopMargin")
                m_TopMargin = Value
                DirtyFields("TopMargin") = "TopMargin"
                AssignmentParams("@param_TopMargin") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LeftMargin is stored as given. A negative value is kept and queued without any adjustment.
    ''' </summary>
    Public Property LeftMargin() As Double
        Get
            If Not IsAffected Then
                Return m_LeftMargin
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_LeftMargin") Then Throw New ExpressionFoundException("LeftMargin")
                m_LeftMargin = Value
                DirtyFields("LeftMargin") = "LeftMargin"
                AssignmentParams("@param_LeftMargin") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' BottomMargin is loaded from the BottomMargin column with CType to Double, so integer or
    ''' decimal column types both convert without loss for ordinary sizes.
    ''' </summary>
    Public Property BottomMargin() As Double
        Get
            If Not IsAffected Then
                Return m_BottomMargin
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Double)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_BottomMargin") Then Throw New ExpressionFoundException("BottomMargin")
                m_BottomMargin = Value
                DirtyFields("BottomMargin") = "BottomMargin"
                AssignmentParams("@param_BottomMargin") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrgAddressStyle is a String, unlike the Byte OrgNameStyle. Assigning a number in code
    ''' converts it to text, for example 1 to "1", before it is stored.
    ''' </summary>
    Public Property OrgAddressStyle() As String
        Get
            If Not IsAffected Then
                Return m_OrgAddressStyle
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrgAddressStyle") Then Throw New ExpressionFoundException("OrgAddressStyle")
                m_OrgAddressStyle = Value
                DirtyFields("OrgAddressStyle") = "OrgAddressStyle"
                AssignmentParams("@param_OrgAddressStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrgAddressAlign holds text. An empty string and Nothing are both accepted, stored and queued
    ''' as distinct values.
    ''' </summary>
    Public Property OrgAddressAlign() As String
        Get
            If Not IsAffected Then
                Return m_OrgAddressAlign
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrgAddressAlign") Then Throw New ExpressionFoundException("OrgAddressAlign")
                m_OrgAddressAlign = Value
                DirtyFields("OrgAddressAlign") = "OrgAddressAlign"
                AssignmentParams("@param_OrgAddressAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrgAddressCpi is also a String, so no 255 limit applies to it, unlike the Byte CPI settings.
    ''' </summary>
    Public Property OrgAddressCpi() As String
        Get
            If Not IsAffected Then
                Return m_OrgAddressCpi
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_OrgAddressCpi") Then Throw New ExpressionFoundException("OrgAddressCpi")
                m_OrgAddressCpi = Value
                DirtyFields("OrgAddressCpi") = "OrgAddressCpi"
                AssignmentParams("@param_OrgAddressCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DocumentId is Int32, guarded and tracked like every other property. This class does not
    ''' check it against any other record.
    ''' </summary>
    Public Property DocumentId() As Int32
        Get
            If Not IsAffected Then
                Return m_DocumentId
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Int32)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DocumentId") Then Throw New ExpressionFoundException("DocumentId")
                m_DocumentId = Value
                DirtyFields("DocumentId") = "DocumentId"
                AssignmentParams("@param_DocumentId") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DoNotPrint is a Byte code stored as is. Nothing in this class consults it, so setting it
    ''' changes only the tracked value.
    ''' </summary>
    Public Property DoNotPrint() As Byte
        Get
            If Not IsAffected Then
                Return m_DoNotPrint
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_DoNotPrint") Then Throw New ExpressionFoundException("DoNotPrint")
                m_DoNotPrint = Value
                DirtyFields("DoNotPrint") = "DoNotPrint"
                AssignmentParams("@param_DoNotPrint") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintAbstract is a Byte code, independent of DoNotPrint; both can be set at once without any
    ''' conflict check here.
    ''' </summary>
    Public Property PrintAbstract() As Byte
        Get
            If Not IsAffected Then
                Return m_PrintAbstract
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_PrintAbstract") Then Throw New ExpressionFoundException("PrintAbstract")
                m_PrintAbstract = Value
                DirtyFields("PrintAbstract") = "PrintAbstract"
                AssignmentParams("@param_PrintAbstract") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PaperFormat is a Byte code kept apart from PaperHeight and PaperWidth. Changing it does not
    ''' recompute or mark the dimensions dirty.
    ''' </summary>
    Public Property PaperFormat() As Byte
        Get
            If Not IsAffected Then
                Return m_PaperFormat
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_PaperFormat") Then Throw New ExpressionFoundException("PaperFormat")
                m_PaperFormat = Value
                DirtyFields("PaperFormat") = "PaperFormat"
                AssignmentParams("@param_PaperFormat") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' IndicateCopy is a Byte code. It does not require CopyMessage to be non-empty, and the two
    ''' are set independently.
    ''' </summary>
    Public Property IndicateCopy() As Byte
        Get
            If Not IsAffected Then
                Return m_IndicateCopy
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_IndicateCopy") Then Throw New ExpressionFoundException("IndicateCopy")
                m_IndicateCopy = Value
                DirtyFields("IndicateCopy") = "IndicateCopy"
                AssignmentParams("@param_IndicateCopy") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CopyMessage is the text of the copy group. Nothing is stored and queued as is, with no
    ''' substitution by an empty string.
    ''' </summary>
    Public Property CopyMessage() As String
        Get
            If Not IsAffected Then
                Return m_CopyMessage
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_CopyMessage") Then Throw New ExpressionFoundException("CopyMessage")
                m_CopyMessage = Value
                DirtyFields("CopyMessage") = "CopyMessage"
                AssignmentParams("@param_CopyMessage") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    Public Property CopyMessageAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_CopyMessageAlign
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_CopyMessageAlign") Then Throw New ExpressionFoundException("CopyMessageAlign")
                m_CopyMessageAlign = Value
                DirtyFields("CopyMessageAlign") = "CopyMessageAlign"
                AssignmentParams("@param_CopyMessageAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CopyMessageStyle mirrors the style settings of the other groups, and its value is stored
    ''' without interpretation.
    ''' </summary>
    Public Property CopyMessageStyle() As Byte
        Get
            If Not IsAffected Then
                Return m_CopyMessageStyle
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_CopyMessageStyle") Then Throw New ExpressionFoundException("CopyMessageStyle")
                m_CopyMessageStyle = Value
                DirtyFields("CopyMessageStyle") = "CopyMessageStyle"
                AssignmentParams("@param_CopyMessageStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' CopyMessageCpi is a Byte, capped at 255 like the other per-element CPI values.
    ''' </summary>
    Public Property CopyMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_CopyMessageCpi
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_CopyMessageCpi") Then Throw New ExpressionFoundException("CopyMessageCpi")
                m_CopyMessageCpi = Value
                DirtyFields("CopyMessageCpi") = "CopyMessageCpi"
                AssignmentParams("@param_CopyMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintTextFormat is a Byte code loaded from its own column and skipped when that column is
    ''' DBNull.
    ''' </summary>
    Public Property PrintTextFormat() As Byte
        Get
            If Not IsAffected Then
                Return m_PrintTextFormat
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_PrintTextFormat") Then Throw New ExpressionFoundException("PrintTextFormat")
                m_PrintTextFormat = Value
                DirtyFields("PrintTextFormat") = "PrintTextFormat"
                AssignmentParams("@param_PrintTextFormat") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintPrePurInfo is the last column handled. Its name appears unchanged in the field, both
    ''' dictionary keys, the exception and the reader lookup.
    ''' </summary>
    Public Property PrintPrePurInfo() As Byte
        Get
            If Not IsAffected Then
                Return m_PrintPrePurInfo
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                'set the member and the field and the params collection
                If ExpressionParams.ContainsKey("@param_PrintPrePurInfo") Then Throw New ExpressionFoundException("PrintPrePurInfo")
                m_PrintPrePurInfo = Value
                DirtyFields("PrintPrePurInfo") = "PrintPrePurInfo"
                AssignmentParams("@param_PrintPrePurInfo") = Value
            Else
                Throw New NoCurrentPrintSettingException
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' This constructor passes the connection and optional transaction straight to GenericWrapper.
    ''' Table is assigned only after MyBase.New returns, so it is not yet "PrintSettings" while the
    ''' base constructor is running.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set after the base constructor in both constructors, and the literal must match
        ' in both; a derived constructor that assigns Table later would override it.
        MyBase.Table = "PrintSettings"
    End Sub
    ''' <summary>
    ''' The condition, connection, transaction and lock request all go to the base constructor
    ''' unchanged. IsLockRequired defaults to False and the transaction to Nothing, so the
    ''' two-argument call passes neither.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the first constructor, Table is fixed only after MyBase.New, so any base
        ' constructor use of the condition happens before this assignment.
        MyBase.Table = "PrintSettings"
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' The reader must already be positioned on a row. Each column is located by name with
    ''' GetOrdinal, tested for DBNull and, if present, converted with CType into its m_ field. The
    ''' setters are bypassed, so nothing is added to DirtyFields or AssignmentParams, and an
    ''' IsAffected state does not stop the load.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal throws IndexOutOfRangeException when a column name is absent from the
            ' result set, so the query feeding this reader has to return every column named below,
            ' even ones the caller never uses.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SettingNo")) Then
                ' Each column is looked up twice, once for IsDBNull and once for GetValue; both
                ' calls go by the same name, so they resolve to the same ordinal.
                m_SettingNo = CType(Reader.GetValue(Reader.GetOrdinal("SettingNo")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Part")) Then
                ' If the column holds 300, CType to Byte throws OverflowException. That ends the
                ' load, leaving SettingNo already filled and every field after Part unchanged.
                m_Part = CType(Reader.GetValue(Reader.GetOrdinal("Part")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName")) Then
                m_ModuleName = CType(Reader.GetValue(Reader.GetOrdinal("ModuleName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SettingName")) Then
                m_SettingName = CType(Reader.GetValue(Reader.GetOrdinal("SettingName")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderInDetailSection")) Then
                m_OrderInDetailSection = CType(Reader.GetValue(Reader.GetOrdinal("OrderInDetailSection")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderBy")) Then
                m_OrderBy = CType(Reader.GetValue(Reader.GetOrdinal("OrderBy")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperHeight")) Then
                ' CType to Double accepts integer, decimal or floating column types, so a stored
                ' 11 arrives as 11.0 and 8.5 stays 8.5.
                m_PaperHeight = CType(Reader.GetValue(Reader.GetOrdinal("PaperHeight")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperWidth")) Then
                m_PaperWidth = CType(Reader.GetValue(Reader.GetOrdinal("PaperWidth")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CPI")) Then
                ' If the column is a floating or decimal type, CType rounds halves to even when
                ' converting to Int32, so 10.5 becomes 10 and 11.5 becomes 12.
                m_CPI = CType(Reader.GetValue(Reader.GetOrdinal("CPI")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderControls")) Then
                ' For string fields, CType turns a non-string column into its text form, so a
                ' numeric 5 would be stored as "5"; DBNull is skipped instead of becoming Nothing
                ' or "".
                m_HeaderControls = CType(Reader.GetValue(Reader.GetOrdinal("HeaderControls")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderProperties")) Then
                m_HeaderProperties = CType(Reader.GetValue(Reader.GetOrdinal("HeaderProperties")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderValues")) Then
                m_HeaderValues = CType(Reader.GetValue(Reader.GetOrdinal("HeaderValues")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailControls")) Then
                m_DetailControls = CType(Reader.GetValue(Reader.GetOrdinal("DetailControls")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailProperties")) Then
                m_DetailProperties = CType(Reader.GetValue(Reader.GetOrdinal("DetailProperties")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailValues")) Then
                m_DetailValues = CType(Reader.GetValue(Reader.GetOrdinal("DetailValues")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterControls")) Then
                m_FooterControls = CType(Reader.GetValue(Reader.GetOrdinal("FooterControls")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterProperties")) Then
                m_FooterProperties = CType(Reader.GetValue(Reader.GetOrdinal("FooterProperties")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterValues")) Then
                m_FooterValues = CType(Reader.GetValue(Reader.GetOrdinal("FooterValues")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinesInHeader")) Then
                m_LinesInHeader = CType(Reader.GetValue(Reader.GetOrdinal("LinesInHeader")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinesInDetail")) Then
                m_LinesInDetail = CType(Reader.GetValue(Reader.GetOrdinal("LinesInDetail")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinesInFooter")) Then
                m_LinesInFooter = CType(Reader.GetValue(Reader.GetOrdinal("LinesInFooter")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SkipLinesAtTop")) Then
                m_SkipLinesAtTop = CType(Reader.GetValue(Reader.GetOrdinal("SkipLinesAtTop")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SkipLinesAtBotton")) Then
                m_SkipLinesAtBotton = CType(Reader.GetValue(Reader.GetOrdinal("SkipLinesAtBotton")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ForwardFeed")) Then
                m_ForwardFeed = CType(Reader.GetValue(Reader.GetOrdinal("ForwardFeed")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReverseFeed")) Then
                m_ReverseFeed = CType(Reader.GetValue(Reader.GetOrdinal("ReverseFeed")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage1")) Then
                m_HeaderMessage1 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage2")) Then
                m_HeaderMessage2 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage3")) Then
                m_HeaderMessage3 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage3")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage1")) Then
                m_FooterMessage1 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage2")) Then
                m_FooterMessage2 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage2")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage3")) Then
                m_FooterMessage3 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage3")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessage1")) Then
                m_DetailMessage1 = CType(Reader.GetValue(Reader.GetOrdinal("DetailMessage1")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderStyle")) Then
                m_HeaderStyle = CType(Reader.GetValue(Reader.GetOrdinal("HeaderStyle")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterStyle")) Then
                m_FooterStyle = CType(Reader.GetValue(Reader.GetOrdinal("FooterStyle")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailStyle")) Then
                m_DetailStyle = CType(Reader.GetValue(Reader.GetOrdinal("DetailStyle")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderAlign")) Then
                m_HeaderAlign = CType(Reader.GetValue(Reader.GetOrdinal("HeaderAlign")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterAlign")) Then
                m_FooterAlign = CType(Reader.GetValue(Reader.GetOrdinal("FooterAlign")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailAlign")) Then
                m_DetailAlign = CType(Reader.GetValue(Reader.GetOrdinal("DetailAlign")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderSectionRepeat")) Then
                ' A numeric column converts to False for 0 and True for anything else; a bit
                ' column maps directly. A DBNull leaves m_HeaderSectionRepeat at its prior value,
                ' which is False on a fresh object.
                m_HeaderSectionRepeat = CType(Reader.GetValue(Reader.GetOrdinal("HeaderSectionRepeat")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessageRepeat")) Then
                m_HeaderMessageRepeat = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessageRepeat")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessageRepeat")) Then
                m_DetailMessageRepeat = CType(Reader.GetValue(Reader.GetOrdinal("DetailMessageRepeat")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessageCpi")) Then
                m_HeaderMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessageCpi")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessageCpi")) Then
                m_DetailMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("DetailMessageCpi")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessageCpi")) Then
                m_FooterMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessageCpi")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintOrgName")) Then
                m_PrintOrgName = CType(Reader.GetValue(Reader.GetOrdinal("PrintOrgName")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameRepeat")) Then
                m_OrgNameRepeat = CType(Reader.GetValue(Reader.GetOrdinal("OrgNameRepeat")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameStyle")) Then
                m_OrgNameStyle = CType(Reader.GetValue(Reader.GetOrdinal("OrgNameStyle")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameAlign")) Then
                m_OrgNameAlign = CType(Reader.GetValue(Reader.GetOrdinal("OrgNameAlign")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameCpi")) Then
                m_OrgNameCpi = CType(Reader.GetValue(Reader.GetOrdinal("OrgNameCpi")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintAcknowledgement")) Then
                m_PrintAcknowledgement = CType(Reader.GetValue(Reader.GetOrdinal("PrintAcknowledgement")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcknowledgementPosition")) Then
                m_AcknowledgementPosition = CType(Reader.GetValue(Reader.GetOrdinal("AcknowledgementPosition")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcknowledgementRepeatType")) Then
                m_AcknowledgementRepeatType = CType(Reader.GetValue(Reader.GetOrdinal("AcknowledgementRepeatType")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AcknowledgementType")) Then
                m_AcknowledgementType = CType(Reader.GetValue(Reader.GetOrdinal("AcknowledgementType")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SectionMessage")) Then
                m_SectionMessage = CType(Reader.GetValue(Reader.GetOrdinal("SectionMessage")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SectionMessageStyle")) Then
                m_SectionMessageStyle = CType(Reader.GetValue(Reader.GetOrdinal("SectionMessageStyle")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SectionMessageAlign")) Then
                m_SectionMessageAlign = CType(Reader.GetValue(Reader.GetOrdinal("SectionMessageAlign")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinesBeforeSectionMessage")) Then
                m_LinesBeforeSectionMessage = CType(Reader.GetValue(Reader.GetOrdinal("LinesBeforeSectionMessage")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LinesAfterSectionMessage")) Then
                m_LinesAfterSectionMessage = CType(Reader.GetValue(Reader.GetOrdinal("LinesAfterSectionMessage")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SectionMessageCpi")) Then
                m_SectionMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("SectionMessageCpi")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TopMargin")) Then
                m_TopMargin = CType(Reader.GetValue(Reader.GetOrdinal("TopMargin")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LeftMargin")) Then
                m_LeftMargin = CType(Reader.GetValue(Reader.GetOrdinal("LeftMargin")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("BottomMargin")) Then
                m_BottomMargin = CType(Reader.GetValue(Reader.GetOrdinal("BottomMargin")), Double)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressStyle")) Then
                ' OrgAddressStyle is read as a String even though the neighbouring OrgName
                ' settings are read as Byte, so the column types can differ without any change
                ' here.
                m_OrgAddressStyle = CType(Reader.GetValue(Reader.GetOrdinal("OrgAddressStyle")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressAlign")) Then
                m_OrgAddressAlign = CType(Reader.GetValue(Reader.GetOrdinal("OrgAddressAlign")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressCpi")) Then
                m_OrgAddressCpi = CType(Reader.GetValue(Reader.GetOrdinal("OrgAddressCpi")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DocumentId")) Then
                m_DocumentId = CType(Reader.GetValue(Reader.GetOrdinal("DocumentId")), Int32)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DoNotPrint")) Then
                m_DoNotPrint = CType(Reader.GetValue(Reader.GetOrdinal("DoNotPrint")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintAbstract")) Then
                m_PrintAbstract = CType(Reader.GetValue(Reader.GetOrdinal("PrintAbstract")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PaperFormat")) Then
                m_PaperFormat = CType(Reader.GetValue(Reader.GetOrdinal("PaperFormat")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("IndicateCopy")) Then
                m_IndicateCopy = CType(Reader.GetValue(Reader.GetOrdinal("IndicateCopy")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessage")) Then
                m_CopyMessage = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessage")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageAlign")) Then
                m_CopyMessageAlign = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessageAlign")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageStyle")) Then
                m_CopyMessageStyle = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessageStyle")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageCpi")) Then
                m_CopyMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessageCpi")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintTextFormat")) Then
                m_PrintTextFormat = CType(Reader.GetValue(Reader.GetOrdinal("PrintTextFormat")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintPrePurInfo")) Then
                ' This is the last column read. Reaching it means every earlier non-null column
                ' converted successfully and has been written to its field.
                m_PrintPrePurInfo = CType(Reader.GetValue(Reader.GetOrdinal("PrintPrePurInfo")), Byte)
            End If

        Catch ex As Exception
            ' Any failure from GetOrdinal, IsDBNull or a conversion passes to the caller. Fields
            ' assigned before the failing column keep their new values, so after an exception the
            ' object can hold a mix of loaded and earlier values.
            Throw ex
        End Try
    End Sub
#End Region

End Class
