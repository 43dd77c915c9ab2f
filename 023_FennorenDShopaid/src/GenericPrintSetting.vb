' Holds one row of print layout settings as typed members, filled from a data reader and tracked
' for later writes through dictionaries inherited from GenericWrapper.
' SetFieldValuesToFieldMembers copies each non-null column of the reader's current row into its
' member. Each property setter stores the new value, records the field name in DirtyFields and
' queues the value in AssignmentParams under an "@param_" key. Every getter and setter first
' checks IsAffected and throws NoCurrentPrintSettingException when it is True, and a setter also
' refuses a field that already has an ExpressionParams entry. The class is MustInherit, so
' subclasses create it through the two protected constructors, and both set Table to
' "PrintSettings".
Imports FennoRen.DShopaid.GenericPrintSetting
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
#Region "Transaction Classes Generic"
#Region "PrintSetting Class Generic"

''' <summary>
''' <continue>GenericPrintSetting</continue>
''' <business>GenericPrintSetting</business>
''' </summary>
<System.Serializable()> Public MustInherit Class GenericPrintSetting : Inherits GenericWrapper
#Region " Class Fields Generic"
    'Class Fields
    Private m_SettingNo As Integer
    ''' <summary>
    ''' Backing members for the properties below. Each is written only by its own setter or by
    ''' SetFieldValuesToFieldMembers, and until one of them runs it keeps its type default: 0 for
    ''' the numeric and Byte members, Nothing for the strings, False for the Booleans.
    ''' </summary>
    Private m_Part As Byte
    Private m_ModuleName As String
    Private m_SettingName As String
    ''' <summary>
    ''' Byte members hold 0 to 255. The reader converts their columns with CType to Byte, so a
    ''' stored value of 300 fails with OverflowException during loading, before any setter is
    ''' involved.
    ''' </summary>
    Private m_OrderInDetailSection As Byte
    Private m_OrderBy As Byte
    ''' <summary>
    ''' Paper sizes are Doubles with no unit or range enforced here; whatever the column holds, or
    ''' whatever a caller assigns, is kept as is, including zero or negative values.
    ''' </summary>
    Private m_PaperHeight As Double
    Private m_PaperWidth As Double

    ''' <summary>
    ''' Integer here, unlike the per-section Cpi members further down, which are Byte, and
    ''' m_OrgAddressCpi, which is a String; each is loaded with the conversion matching its own
    ''' type.
    ''' </summary>
    Private m_CPI As Integer
    ''' <summary>
    ''' Header, detail and footer each have three parallel string members for controls, properties
    ''' and values. The code in this class stores them as whole strings and never splits them or
    ''' checks them against one another.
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
    ''' Line counts and feed amounts are Integers loaded through CType to Int32; no lower bound is
    ''' applied, so a negative column value is accepted as read.
    ''' </summary>
    Private m_LinesInHeader As Integer
    Private m_LinesInDetail As Integer
    Private m_LinesInFooter As Integer
    Private m_SkipLinesAtTop As Integer
    Private m_SkipLinesAtBotton As Integer
    Private m_ForwardFeed As Integer
    Private m_ReverseFeed As Integer
    ''' <summary>
    ''' Seven free-text message members: three for the header, three for the footer and one for the
    ''' detail section. Each has its own column, dirty entry and parameter key.
    ''' </summary>
    Private m_HeaderMessage1 As String
    Private m_HeaderMessage2 As String
    Private m_HeaderMessage3 As String
    Private m_FooterMessage1 As String
    Private m_FooterMessage2 As String
    Private m_FooterMessage3 As String
    Private m_DetailMessage1 As String
    ''' <summary>
    ''' Style and alignment codes for the three sections are single Bytes; the meaning of each code
    ''' is left to the code that consumes these values.
    ''' </summary>
    Private m_HeaderStyle As Byte
    Private m_FooterStyle As Byte
    Private m_DetailStyle As Byte
    Private m_HeaderAlign As Byte
    Private m_FooterAlign As Byte
    Private m_DetailAlign As Byte
    ''' <summary>
    ''' The only Boolean members. They are read with CType to Boolean, so a bit column converts
    ''' directly and a numeric column converts any non-zero value to True.
    ''' </summary>
    Private m_HeaderSectionRepeat As Boolean
    Private m_HeaderMessageRepeat As Boolean
    Private m_DetailMessageRepeat As Boolean
    ''' <summary>
    ''' Per-section Cpi values as Bytes, separate from the Integer m_CPI, so each section can carry
    ''' its own value.
    ''' </summary>
    Private m_HeaderMessageCpi As Byte
    Private m_DetailMessageCpi As Byte
    Private m_FooterMessageCpi As Byte
    ''' <summary>
    ''' Despite their names, the name-printing flag and the repeat setting are Bytes, not Booleans,
    ''' so they can hold codes above 1.
    ''' </summary>
    Private m_PrintOrgName As Byte
    Private m_OrgNameRepeat As Byte
    Private m_OrgNameStyle As Byte
    Private m_OrgNameAlign As Byte
    Private m_OrgNameCpi As Byte
    ''' <summary>
    ''' Four Byte settings for acknowledgement printing, each loaded and tracked on its own.
    ''' </summary>
    Private m_PrintAcknowledgement As Byte
    Private m_AcknowledgementPosition As Byte
    Private m_AcknowledgementRepeatType As Byte
    Private m_AcknowledgementType As Byte
    ''' <summary>
    ''' Section message text plus its Byte style, alignment, spacing and Cpi values. The before and
    ''' after line counts are Bytes here, while the section line counts above are Integers.
    ''' </summary>
    Private m_SectionMessage As String
    Private m_SectionMessageStyle As Byte
    Private m_SectionMessageAlign As Byte
    Private m_LinesBeforeSectionMessage As Byte
    Private m_LinesAfterSectionMessage As Byte
    Private m_SectionMessageCpi As Byte
    ''' <summary>
    ''' Margins are Doubles loaded with CType to Double, in the same way as the paper sizes.
    ''' </summary>
    Private m_TopMargin As Double
    Private m_LeftMargin As Double
    Private m_BottomMargin As Double
    ''' <summary>
    ''' Address formatting is kept as three Strings, although the matching name settings above are
    ''' Bytes, so callers must convert these values themselves.
    ''' </summary>
    Private m_OrgAddressStyle As String
    Private m_OrgAddressAlign As String
    Private m_OrgAddressCpi As String
    ''' <summary>
    ''' Integer identifier read from the DocumentId column; nothing in this class checks that it
    ''' refers to an existing row.
    ''' </summary>
    Private m_DocumentId As Integer
    ''' <summary>
    ''' Byte flag rather than Boolean, like most on/off-looking settings in this class.
    ''' </summary>
    Private m_DoNotPrint As Byte

    ''' <summary>
    ''' Further Byte settings read in the same guarded way as those above.
    ''' </summary>
    Private m_PrintAbstract As Byte
    Private m_PaperFormat As Byte
    Private m_IndicateCopy As Byte
    ''' <summary>
    ''' Text of the copy message; its alignment, style and Cpi are separate Bytes that follow.
    ''' </summary>
    Private m_CopyMessage As String
    Private m_CopyMessageAlign As Byte
    Private m_CopyMessageStyle As Byte
    Private m_CopyMessageCpi As Byte
    ''' <summary>
    ''' Byte settings whose codes are interpreted outside this class.
    ''' </summary>
    Private m_PrintTextFormat As Byte
    Private m_PrintPrePurInfo As Byte
    Private m_AutoCutter As Byte
    ''' <summary>
    ''' Sequences are kept as Strings exactly as stored. The byte content they carry is passed
    ''' through without interpretation here.
    ''' </summary>
    Private m_AutoCutterSequence As String
    Private m_CashDrawer As Byte
    ''' <summary>
    ''' Counterpart sequence for the cash drawer setting; like the cutter sequence, it is stored and
    ''' queued without parsing.
    ''' </summary>
    Private m_CashDrawerSequence As String
    Private m_DiscountCaption As String
    ''' <summary>
    ''' Byte ordering values. SubHeaderOrder, OrderBy2 and OrderBy3 are loaded with CType to Byte in
    ''' the same way as the original OrderBy.
    ''' </summary>
    Private m_SubHeaderOrder As Byte
    Private m_OrderBy2 As Byte
    Private m_OrderBy3 As Byte
#End Region

#Region " Class Properties Generic"
    'Class Properties
    Public Property SettingNo() As Integer
        Get
            ' Every getter here follows this shape: while the base flag IsAffected is True the
            ' member is not returned and NoCurrentPrintSettingException is thrown, so callers must
            ' avoid that state before reading any field.
            If (Not IsAffected) Then
                ' Returns whatever the setter or SetFieldValuesToFieldMembers last stored. The
                ' getter never consults ExpressionParams or AssignmentParams, so a queued change
                ' is visible here at once.
                Return m_SettingNo
            Else
                ' Same exception type as in the setter, so a single handler covers both reads and
                ' writes made while IsAffected is True.
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected test comes before the expression test, so an instance in that state
            ' throws NoCurrentPrintSettingException even when the field also has an expression
            ' queued.
            If (Not IsAffected) Then
                ' A field already bound to an expression in ExpressionParams cannot also take a
                ' plain value. The key is "@param_" plus the property name, and it must match the
                ' key used by whatever code fills ExpressionParams.
                If ExpressionParams.ContainsKey("@param_SettingNo") Then
                    ' Thrown before any state changes, so a rejected assignment leaves
                    ' m_SettingNo, DirtyFields and AssignmentParams exactly as they were.
                    Throw New ExpressionFoundException("SettingNo")
                End If
                ' The member is updated first so the getter returns the new value immediately,
                ' before anything is written to the table.
                m_SettingNo = Value
                ' DirtyFields stores the field name under itself as key. Assigning SettingNo twice
                ' still leaves a single entry, so the set of changed columns has no duplicates.
                DirtyFields("SettingNo") = "SettingNo"
                ' The value is queued under the parameter key. Assigning 5 and then 7 replaces 5
                ' with 7, so only the last assignment is kept for the write.
                AssignmentParams("@param_SettingNo") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property Part() As Byte
        Get
            If (Not IsAffected) Then
                Return m_Part
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_Part") Then
                    Throw New ExpressionFoundException("Part")
                End If
                m_Part = Value
                DirtyFields("Part") = "Part"
                AssignmentParams("@param_Part") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property ModuleName() As String

        Get
            If (Not IsAffected) Then
                Return m_ModuleName
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ModuleName") Then
                    Throw New ExpressionFoundException("ModuleName")
                End If
                m_ModuleName = Value
                DirtyFields("ModuleName") = "ModuleName"
                AssignmentParams("@param_ModuleName") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String loaded from the SettingName column. A NULL there leaves m_SettingName untouched by
    ''' the reader, so a fresh instance returns Nothing and a reused instance keeps its previous
    ''' name.
    ''' </summary>
    Public Property SettingName() As String
        Get
            If (Not IsAffected) Then
                Return m_SettingName
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SettingName") Then
                    Throw New ExpressionFoundException("SettingName")
                End If
                m_SettingName = Value
                DirtyFields("SettingName") = "SettingName"
                AssignmentParams("@param_SettingName") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property OrderInDetailSection() As Byte
        Get
            If (Not IsAffected) Then
                Return m_OrderInDetailSection
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrderInDetailSection") Then
                    Throw New ExpressionFoundException("OrderInDetailSection")
                End If
                m_OrderInDetailSection = Value
                DirtyFields("OrderInDetailSection") = "OrderInDetailSection"
                AssignmentParams("@param_OrderInDetailSection") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' First of three Byte ordering members, with OrderBy2 and OrderBy3. Each has its own dirty
    ''' entry and parameter key, so changing one never marks the others as changed.
    ''' </summary>
    Public Property OrderBy() As Byte
        Get
            If (Not IsAffected) Then
                Return m_OrderBy
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrderBy") Then
                    Throw New ExpressionFoundException("OrderBy")
                End If
                m_OrderBy = Value
                DirtyFields("OrderBy") = "OrderBy"
                AssignmentParams("@param_OrderBy") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property PaperHeight() As Double
        Get
            If (Not IsAffected) Then
                Return m_PaperHeight
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PaperHeight") Then
                    Throw New ExpressionFoundException("PaperHeight")
                End If
                m_PaperHeight = Value
                DirtyFields("PaperHeight") = "PaperHeight"
                AssignmentParams("@param_PaperHeight") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Independent of PaperHeight: setting one never adds the other's name to DirtyFields, so
    ''' changing both dimensions requires both assignments.
    ''' </summary>
    Public Property PaperWidth() As Double
        Get
            If (Not IsAffected) Then
                Return m_PaperWidth
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PaperWidth") Then
                    Throw New ExpressionFoundException("PaperWidth")
                End If
                m_PaperWidth = Value
                DirtyFields("PaperWidth") = "PaperWidth"
                AssignmentParams("@param_PaperWidth") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The only Cpi-style member typed Integer. The reader converts the CPI column with CType to
    ''' Int32, while the per-section Cpi properties use Byte, and OrgAddressCpi uses String.
    ''' </summary>
    Public Property CPI() As Integer
        Get
            If (Not IsAffected) Then
                Return m_CPI
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CPI") Then
                    Throw New ExpressionFoundException("CPI")
                End If
                m_CPI = Value
                DirtyFields("CPI") = "CPI"
                AssignmentParams("@param_CPI") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Header string stored as a whole. HeaderControls, HeaderProperties and HeaderValues are
    ''' queued separately, so keeping them consistent with each other is up to the caller.
    ''' </summary>
    Public Property HeaderControls() As String
        Get
            If (Not IsAffected) Then
                Return m_HeaderControls
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderControls") Then
                    Throw New ExpressionFoundException("HeaderControls")
                End If
                m_HeaderControls = Value
                DirtyFields("HeaderControls") = "HeaderControls"
                AssignmentParams("@param_HeaderControls") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property HeaderProperties() As String
        Get
            If (Not IsAffected) Then
                Return m_HeaderProperties
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderProperties") Then
                    Throw New ExpressionFoundException("HeaderProperties")
                End If
                m_HeaderProperties = Value
                DirtyFields("HeaderProperties") = "HeaderProperties"
                AssignmentParams("@param_HeaderProperties") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assigning the empty string counts as a change: "HeaderValues" goes into DirtyFields and ""
    ''' is queued, in the same way as any non-empty value.
    ''' </summary>
    Public Property HeaderValues() As String
        Get
            If (Not IsAffected) Then
                Return m_HeaderValues
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderValues") Then
                    Throw New ExpressionFoundException("HeaderValues")
                End If
                m_HeaderValues = Value
                DirtyFields("HeaderValues") = "HeaderValues"
                AssignmentParams("@param_HeaderValues") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Detail-section string paired with DetailProperties and DetailValues in the same way as the
    ''' header triple; it is read from the DetailControls column.
    ''' </summary>
    Public Property DetailControls() As String
        Get
            If (Not IsAffected) Then
                Return m_DetailControls
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DetailControls") Then
                    Throw New ExpressionFoundException("DetailControls")
                End If
                m_DetailControls = Value
                DirtyFields("DetailControls") = "DetailControls"
                AssignmentParams("@param_DetailControls") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A NULL DetailProperties column leaves the member unchanged during loading, so after a
    ''' partial load it may still hold text from an earlier row.
    ''' </summary>
    Public Property DetailProperties() As String
        Get
            If (Not IsAffected) Then
                Return m_DetailProperties
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DetailProperties") Then
                    Throw New ExpressionFoundException("DetailProperties")
                End If
                m_DetailProperties = Value
                DirtyFields("DetailProperties") = "DetailProperties"
                AssignmentParams("@param_DetailProperties") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property DetailValues() As String
        Get
            If (Not IsAffected) Then
                Return m_DetailValues
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DetailValues") Then
                    Throw New ExpressionFoundException("DetailValues")
                End If
                m_DetailValues = Value
                DirtyFields("DetailValues") = "DetailValues"
                AssignmentParams("@param_DetailValues") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Footer string read from the FooterControls column, the first of the footer's controls,
    ''' properties and values triple.
    ''' </summary>
    Public Property FooterControls() As String
        Get
            If (Not IsAffected) Then
                Return m_FooterControls
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterControls") Then
                    Throw New ExpressionFoundException("FooterControls")
                End If
                m_FooterControls = Value
                DirtyFields("FooterControls") = "FooterControls"
                AssignmentParams("@param_FooterControls") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property FooterProperties() As String
        Get
            If (Not IsAffected) Then
                Return m_FooterProperties
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterProperties") Then
                    Throw New ExpressionFoundException("FooterProperties")
                End If
                m_FooterProperties = Value
                DirtyFields("FooterProperties") = "FooterProperties"
                AssignmentParams("@param_FooterProperties") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Last member of the footer triple. Like the other two, it takes a separate assignment to be
    ''' marked as changed.
    ''' </summary>
    Public Property FooterValues() As String
        Get
            If (Not IsAffected) Then
                Return m_FooterValues
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterValues") Then
                    Throw New ExpressionFoundException("FooterValues")
                End If
                m_FooterValues = Value
                DirtyFields("FooterValues") = "FooterValues"
                AssignmentParams("@param_FooterValues") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property LinesInHeader() As Integer
        Get
            If (Not IsAffected) Then
                Return m_LinesInHeader
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LinesInHeader") Then
                    Throw New ExpressionFoundException("LinesInHeader")
                End If
                m_LinesInHeader = Value
                DirtyFields("LinesInHeader") = "LinesInHeader"
                AssignmentParams("@param_LinesInHeader") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer count for the detail section, tracked independently of LinesInHeader and
    ''' LinesInFooter.
    ''' </summary>
    Public Property LinesInDetail() As Integer
        Get
            If (Not IsAffected) Then
                Return m_LinesInDetail
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LinesInDetail") Then
                    Throw New ExpressionFoundException("LinesInDetail")
                End If
                m_LinesInDetail = Value
                DirtyFields("LinesInDetail") = "LinesInDetail"
                AssignmentParams("@param_LinesInDetail") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer count for the footer. A negative value is neither rejected here nor when it is
    ''' loaded.
    ''' </summary>
    Public Property LinesInFooter() As Integer
        Get
            If (Not IsAffected) Then
                Return m_LinesInFooter
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LinesInFooter") Then
                    Throw New ExpressionFoundException("LinesInFooter")
                End If
                m_LinesInFooter = Value
                DirtyFields("LinesInFooter") = "LinesInFooter"
                AssignmentParams("@param_LinesInFooter") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer read from SkipLinesAtTop. It has no link to TopMargin in this class, so the two are
    ''' set and saved separately.
    ''' </summary>
    Public Property SkipLinesAtTop() As Integer
        Get
            If (Not IsAffected) Then
                Return m_SkipLinesAtTop
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SkipLinesAtTop") Then
                    Throw New ExpressionFoundException("SkipLinesAtTop")
                End If
                m_SkipLinesAtTop = Value
                DirtyFields("SkipLinesAtTop") = "SkipLinesAtTop"
                AssignmentParams("@param_SkipLinesAtTop") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The name SkipLinesAtBotton appears identically in the property, the column read by the
    ''' loader, the DirtyFields entry and the parameter key, so renaming any one of them breaks the
    ''' match with the others.
    ''' </summary>
    Public Property SkipLinesAtBotton() As Integer
        Get
            If (Not IsAffected) Then
                Return m_SkipLinesAtBotton
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SkipLinesAtBotton") Then
                    Throw New ExpressionFoundException("SkipLinesAtBotton")
                End If
                m_SkipLinesAtBotton = Value
                DirtyFields("SkipLinesAtBotton") = "SkipLinesAtBotton"
                AssignmentParams("@param_SkipLinesAtBotton") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer loaded from ForwardFeed. Assigning 0 is a real change and is queued, because no
    ''' value is treated as "unset".
    ''' </summary>
    Public Property ForwardFeed() As Integer
        Get
            If (Not IsAffected) Then
                Return m_ForwardFeed
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ForwardFeed") Then
                    Throw New ExpressionFoundException("ForwardFeed")
                End If
                m_ForwardFeed = Value
                DirtyFields("ForwardFeed") = "ForwardFeed"
                AssignmentParams("@param_ForwardFeed") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer counterpart of ForwardFeed with its own column and key; the two are never compared
    ''' or combined here.
    ''' </summary>
    Public Property ReverseFeed() As Integer
        Get
            If (Not IsAffected) Then
                Return m_ReverseFeed
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_ReverseFeed") Then
                    Throw New ExpressionFoundException("ReverseFeed")
                End If
                m_ReverseFeed = Value
                DirtyFields("ReverseFeed") = "ReverseFeed"
                AssignmentParams("@param_ReverseFeed") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property HeaderMessage1() As String
        Get
            If (Not IsAffected) Then
                Return m_HeaderMessage1
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderMessage1") Then
                    Throw New ExpressionFoundException("HeaderMessage1")
                End If
                m_HeaderMessage1 = Value
                DirtyFields("HeaderMessage1") = "HeaderMessage1"
                AssignmentParams("@param_HeaderMessage1") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Second header message. Setting it does not touch HeaderMessage1 or HeaderMessage3, so
    ''' clearing all three takes three assignments.
    ''' </summary>
    Public Property HeaderMessage2() As String
        Get
            If (Not IsAffected) Then
                Return m_HeaderMessage2
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderMessage2") Then
                    Throw New ExpressionFoundException("HeaderMessage2")
                End If
                m_HeaderMessage2 = Value
                DirtyFields("HeaderMessage2") = "HeaderMessage2"
                AssignmentParams("@param_HeaderMessage2") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Third header message, loaded from HeaderMessage3. A NULL column keeps whatever the member
    ''' held before.
    ''' </summary>
    Public Property HeaderMessage3() As String
        Get
            If (Not IsAffected) Then
                Return m_HeaderMessage3
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderMessage3") Then
                    Throw New ExpressionFoundException("HeaderMessage3")
                End If
                m_HeaderMessage3 = Value
                DirtyFields("HeaderMessage3") = "HeaderMessage3"
                AssignmentParams("@param_HeaderMessage3") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' First of the footer message strings, mirroring HeaderMessage1 with its own keys.
    ''' </summary>
    Public Property FooterMessage1() As String
        Get
            If (Not IsAffected) Then
                Return m_FooterMessage1
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterMessage1") Then
                    Throw New ExpressionFoundException("FooterMessage1")
                End If
                m_FooterMessage1 = Value
                DirtyFields("FooterMessage1") = "FooterMessage1"
                AssignmentParams("@param_FooterMessage1") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property FooterMessage2() As String
        Get
            If (Not IsAffected) Then
                Return m_FooterMessage2
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterMessage2") Then
                    Throw New ExpressionFoundException("FooterMessage2")
                End If
                m_FooterMessage2 = Value
                DirtyFields("FooterMessage2") = "FooterMessage2"
                AssignmentParams("@param_FooterMessage2") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Third footer message. Like the others, it accepts Nothing or the empty string and queues
    ''' that value.
    ''' </summary>
    Public Property FooterMessage3() As String
        Get
            If (Not IsAffected) Then
                Return m_FooterMessage3
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterMessage3") Then
                    Throw New ExpressionFoundException("FooterMessage3")
                End If
                m_FooterMessage3 = Value
                DirtyFields("FooterMessage3") = "FooterMessage3"
                AssignmentParams("@param_FooterMessage3") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The single detail message string; unlike the header and footer, there is no DetailMessage2
    ''' or DetailMessage3.
    ''' </summary>
    Public Property DetailMessage1() As String
        Get
            If (Not IsAffected) Then
                Return m_DetailMessage1
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DetailMessage1") Then
                    Throw New ExpressionFoundException("DetailMessage1")
                End If
                m_DetailMessage1 = Value
                DirtyFields("DetailMessage1") = "DetailMessage1"
                AssignmentParams("@param_DetailMessage1") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property HeaderStyle() As Byte
        Get
            If (Not IsAffected) Then
                Return m_HeaderStyle
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderStyle") Then
                    Throw New ExpressionFoundException("HeaderStyle")
                End If
                m_HeaderStyle = Value
                DirtyFields("HeaderStyle") = "HeaderStyle"
                AssignmentParams("@param_HeaderStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Footer style code, handled exactly like HeaderStyle but with its own column and key.
    ''' </summary>
    Public Property FooterStyle() As Byte
        Get
            If (Not IsAffected) Then
                Return m_FooterStyle
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterStyle") Then
                    Throw New ExpressionFoundException("FooterStyle")
                End If
                m_FooterStyle = Value
                DirtyFields("FooterStyle") = "FooterStyle"
                AssignmentParams("@param_FooterStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Detail style code. An out-of-range Byte such as 200 is stored and queued without objection.
    ''' </summary>
    Public Property DetailStyle() As Byte
        Get
            If (Not IsAffected) Then
                Return m_DetailStyle
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DetailStyle") Then
                    Throw New ExpressionFoundException("DetailStyle")
                End If
                m_DetailStyle = Value
                DirtyFields("DetailStyle") = "DetailStyle"
                AssignmentParams("@param_DetailStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property HeaderAlign() As Byte
        Get
            If (Not IsAffected) Then
                Return m_HeaderAlign
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderAlign") Then
                    Throw New ExpressionFoundException("HeaderAlign")
                End If
                m_HeaderAlign = Value
                DirtyFields("HeaderAlign") = "HeaderAlign"
                AssignmentParams("@param_HeaderAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Footer alignment code. Changing it marks only "FooterAlign" as dirty.
    ''' </summary>
    Public Property FooterAlign() As Byte
        Get
            If (Not IsAffected) Then
                Return m_FooterAlign
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterAlign") Then
                    Throw New ExpressionFoundException("FooterAlign")
                End If
                m_FooterAlign = Value
                DirtyFields("FooterAlign") = "FooterAlign"
                AssignmentParams("@param_FooterAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Detail alignment code, loaded from the DetailAlign column with CType to Byte.
    ''' </summary>
    Public Property DetailAlign() As Byte
        Get
            If (Not IsAffected) Then
                Return m_DetailAlign
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DetailAlign") Then
                    Throw New ExpressionFoundException("DetailAlign")
                End If
                m_DetailAlign = Value
                DirtyFields("DetailAlign") = "DetailAlign"
                AssignmentParams("@param_DetailAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean loaded with CType to Boolean, so a numeric column value of 2 arrives as True.
    ''' Assigning False is recorded as a change, not skipped.
    ''' </summary>
    Public Property HeaderSectionRepeat() As Boolean
        Get
            If (Not IsAffected) Then
                Return m_HeaderSectionRepeat
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderSectionRepeat") Then
                    Throw New ExpressionFoundException("HeaderSectionRepeat")
                End If
                m_HeaderSectionRepeat = Value
                DirtyFields("HeaderSectionRepeat") = "HeaderSectionRepeat"
                AssignmentParams("@param_HeaderSectionRepeat") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Boolean with the same conversion as HeaderSectionRepeat; the two flags are kept and saved
    ''' independently.
    ''' </summary>
    Public Property HeaderMessageRepeat() As Boolean
        Get
            If (Not IsAffected) Then
                Return m_HeaderMessageRepeat
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderMessageRepeat") Then
                    Throw New ExpressionFoundException("HeaderMessageRepeat")
                End If
                m_HeaderMessageRepeat = Value
                DirtyFields("HeaderMessageRepeat") = "HeaderMessageRepeat"
                AssignmentParams("@param_HeaderMessageRepeat") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property DetailMessageRepeat() As Boolean
        Get
            If (Not IsAffected) Then
                Return m_DetailMessageRepeat
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DetailMessageRepeat") Then
                    Throw New ExpressionFoundException("DetailMessageRepeat")
                End If
                m_DetailMessageRepeat = Value
                DirtyFields("DetailMessageRepeat") = "DetailMessageRepeat"
                AssignmentParams("@param_DetailMessageRepeat") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte Cpi for the header message, separate from the Integer CPI, so assigning one leaves the
    ''' other unchanged.
    ''' </summary>
    Public Property HeaderMessageCpi() As Byte
        Get
            If (Not IsAffected) Then
                Return m_HeaderMessageCpi
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_HeaderMessageCpi") Then
                    Throw New ExpressionFoundException("HeaderMessageCpi")
                End If
                m_HeaderMessageCpi = Value
                DirtyFields("HeaderMessageCpi") = "HeaderMessageCpi"
                AssignmentParams("@param_HeaderMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte Cpi for the detail message, loaded from DetailMessageCpi.
    ''' </summary>
    Public Property DetailMessageCpi() As Byte
        Get
            If (Not IsAffected) Then
                Return m_DetailMessageCpi
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DetailMessageCpi") Then
                    Throw New ExpressionFoundException("DetailMessageCpi")
                End If
                m_DetailMessageCpi = Value
                DirtyFields("DetailMessageCpi") = "DetailMessageCpi"
                AssignmentParams("@param_DetailMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte Cpi for the footer message. As with the other Byte members, a column value above 255
    ''' fails during loading.
    ''' </summary>
    Public Property FooterMessageCpi() As Byte
        Get
            If (Not IsAffected) Then
                Return m_FooterMessageCpi
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_FooterMessageCpi") Then
                    Throw New ExpressionFoundException("FooterMessageCpi")
                End If
                m_FooterMessageCpi = Value
                DirtyFields("FooterMessageCpi") = "FooterMessageCpi"
                AssignmentParams("@param_FooterMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property PrintOrgName() As Byte
        Get
            If (Not IsAffected) Then
                Return m_PrintOrgName
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrintOrgName") Then
                    Throw New ExpressionFoundException("PrintOrgName")
                End If
                m_PrintOrgName = Value
                DirtyFields("PrintOrgName") = "PrintOrgName"
                AssignmentParams("@param_PrintOrgName") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte repeat setting for the org name; compare the Boolean repeat flags above, which use a
    ''' different type for a similar kind of setting.
    ''' </summary>
    Public Property OrgNameRepeat() As Byte
        Get
            If (Not IsAffected) Then
                Return m_OrgNameRepeat
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrgNameRepeat") Then
                    Throw New ExpressionFoundException("OrgNameRepeat")
                End If
                m_OrgNameRepeat = Value
                DirtyFields("OrgNameRepeat") = "OrgNameRepeat"
                AssignmentParams("@param_OrgNameRepeat") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte style code for the org name, loaded from OrgNameStyle.
    ''' </summary>
    Public Property OrgNameStyle() As Byte
        Get
            If (Not IsAffected) Then
                Return m_OrgNameStyle
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrgNameStyle") Then
                    Throw New ExpressionFoundException("OrgNameStyle")
                End If
                m_OrgNameStyle = Value
                DirtyFields("OrgNameStyle") = "OrgNameStyle"
                AssignmentParams("@param_OrgNameStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte alignment code for the org name. OrgAddressAlign, the matching address setting, is a
    ''' String.
    ''' </summary>
    Public Property OrgNameAlign() As Byte
        Get
            If (Not IsAffected) Then
                Return m_OrgNameAlign
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrgNameAlign") Then
                    Throw New ExpressionFoundException("OrgNameAlign")
                End If
                m_OrgNameAlign = Value
                DirtyFields("OrgNameAlign") = "OrgNameAlign"
                AssignmentParams("@param_OrgNameAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte Cpi for the org name. OrgAddressCpi, its address counterpart, is a String, so the two
    ''' cannot be copied between each other without conversion.
    ''' </summary>
    Public Property OrgNameCpi() As Byte
        Get
            If (Not IsAffected) Then
                Return m_OrgNameCpi
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrgNameCpi") Then
                    Throw New ExpressionFoundException("OrgNameCpi")
                End If
                m_OrgNameCpi = Value
                DirtyFields("OrgNameCpi") = "OrgNameCpi"
                AssignmentParams("@param_OrgNameCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte setting loaded from PrintAcknowledgement. Assigning it alone does not change the other
    ''' acknowledgement settings.
    ''' </summary>
    Public Property PrintAcknowledgement() As Byte
        Get
            If (Not IsAffected) Then
                Return m_PrintAcknowledgement
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrintAcknowledgement") Then
                    Throw New ExpressionFoundException("PrintAcknowledgement")
                End If
                m_PrintAcknowledgement = Value
                DirtyFields("PrintAcknowledgement") = "PrintAcknowledgement"
                AssignmentParams("@param_PrintAcknowledgement") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property AcknowledgementPosition() As Byte
        Get
            If (Not IsAffected) Then
                Return m_AcknowledgementPosition
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AcknowledgementPosition") Then
                    Throw New ExpressionFoundException("AcknowledgementPosition")
                End If
                m_AcknowledgementPosition = Value
                DirtyFields("AcknowledgementPosition") = "AcknowledgementPosition"
                AssignmentParams("@param_AcknowledgementPosition") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte repeat code for the acknowledgement. It is a Byte, not a Boolean like the header repeat
    ''' flags.
    ''' </summary>
    Public Property AcknowledgementRepeatType() As Byte
        Get
            If (Not IsAffected) Then
                Return m_AcknowledgementRepeatType
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AcknowledgementRepeatType") Then
                    Throw New ExpressionFoundException("AcknowledgementRepeatType")
                End If
                m_AcknowledgementRepeatType = Value
                DirtyFields("AcknowledgementRepeatType") = "AcknowledgementRepeatType"
                AssignmentParams("@param_AcknowledgementRepeatType") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte type code, the last of the four acknowledgement settings, loaded from
    ''' AcknowledgementType.
    ''' </summary>
    Public Property AcknowledgementType() As Byte
        Get
            If (Not IsAffected) Then
                Return m_AcknowledgementType
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AcknowledgementType") Then
                    Throw New ExpressionFoundException("AcknowledgementType")
                End If
                m_AcknowledgementType = Value
                DirtyFields("AcknowledgementType") = "AcknowledgementType"
                AssignmentParams("@param_AcknowledgementType") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Section message text. Nothing or "" is accepted and queued like any other string.
    ''' </summary>
    Public Property SectionMessage() As String
        Get
            If (Not IsAffected) Then
                Return m_SectionMessage
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SectionMessage") Then
                    Throw New ExpressionFoundException("SectionMessage")
                End If
                m_SectionMessage = Value
                DirtyFields("SectionMessage") = "SectionMessage"
                AssignmentParams("@param_SectionMessage") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte style code for the section message, tracked under its own key.
    ''' </summary>
    Public Property SectionMessageStyle() As Byte
        Get
            If (Not IsAffected) Then
                Return m_SectionMessageStyle
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SectionMessageStyle") Then
                    Throw New ExpressionFoundException("SectionMessageStyle")
                End If
                m_SectionMessageStyle = Value
                DirtyFields("SectionMessageStyle") = "SectionMessageStyle"
                AssignmentParams("@param_SectionMessageStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte alignment code for the section message, loaded from SectionMessageAlign.
    ''' </summary>
    Public Property SectionMessageAlign() As Byte
        Get
            If (Not IsAffected) Then
                Return m_SectionMessageAlign
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SectionMessageAlign") Then
                    Throw New ExpressionFoundException("SectionMessageAlign")
                End If
                m_SectionMessageAlign = Value
                DirtyFields("SectionMessageAlign") = "SectionMessageAlign"
                AssignmentParams("@param_SectionMessageAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte line count, limited to 0 to 255 by its type, unlike the Integer section line counts.
    ''' </summary>
    Public Property LinesBeforeSectionMessage() As Byte

        Get
            If (Not IsAffected) Then
                Return m_LinesBeforeSectionMessage
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LinesBeforeSectionMessage") Then
                    Throw New ExpressionFoundException("LinesBeforeSectionMessage")
                End If
                m_LinesBeforeSectionMessage = Value
                DirtyFields("LinesBeforeSectionMessage") = "LinesBeforeSectionMessage"
                AssignmentParams("@param_LinesBeforeSectionMessage") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte line count after the section message, loaded and queued independently of
    ''' LinesBeforeSectionMessage.
    ''' </summary>
    Public Property LinesAfterSectionMessage() As Byte
        Get
            If (Not IsAffected) Then
                Return m_LinesAfterSectionMessage
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LinesAfterSectionMessage") Then
                    Throw New ExpressionFoundException("LinesAfterSectionMessage")
                End If
                m_LinesAfterSectionMessage = Value
                DirtyFields("LinesAfterSectionMessage") = "LinesAfterSectionMessage"
                AssignmentParams("@param_LinesAfterSectionMessage") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte Cpi for the section message, loaded from SectionMessageCpi.
    ''' </summary>
    Public Property SectionMessageCpi() As Byte
        Get
            If (Not IsAffected) Then
                Return m_SectionMessageCpi
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SectionMessageCpi") Then
                    Throw New ExpressionFoundException("SectionMessageCpi")
                End If
                m_SectionMessageCpi = Value
                DirtyFields("SectionMessageCpi") = "SectionMessageCpi"
                AssignmentParams("@param_SectionMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property TopMargin() As Double
        Get
            If (Not IsAffected) Then
                Return m_TopMargin
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_TopMargin") Then
                    Throw New ExpressionFoundException("TopMargin")
                End If
                m_TopMargin = Value
                DirtyFields("TopMargin") = "TopMargin"
                AssignmentParams("@param_TopMargin") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double margin loaded with CType to Double, so a decimal column value such as 0.25 arrives as
    ''' the Double 0.25.
    ''' </summary>
    Public Property LeftMargin() As Double
        Get
            If (Not IsAffected) Then
                Return m_LeftMargin
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_LeftMargin") Then
                    Throw New ExpressionFoundException("LeftMargin")
                End If
                m_LeftMargin = Value
                DirtyFields("LeftMargin") = "LeftMargin"
                AssignmentParams("@param_LeftMargin") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Double margin. TopMargin and BottomMargin are never summed or compared here, so their
    ''' consistency is up to the caller.
    ''' </summary>
    Public Property BottomMargin() As Double
        Get
            If (Not IsAffected) Then
                Return m_BottomMargin
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Double)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_BottomMargin") Then
                    Throw New ExpressionFoundException("BottomMargin")
                End If
                m_BottomMargin = Value
                DirtyFields("BottomMargin") = "BottomMargin"
                AssignmentParams("@param_BottomMargin") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property OrgAddressStyle() As String
        Get
            If (Not IsAffected) Then
                Return m_OrgAddressStyle
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrgAddressStyle") Then
                    Throw New ExpressionFoundException("OrgAddressStyle")
                End If
                m_OrgAddressStyle = Value
                DirtyFields("OrgAddressStyle") = "OrgAddressStyle"
                AssignmentParams("@param_OrgAddressStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String alignment for the address, loaded from OrgAddressAlign with CType to String.
    ''' </summary>
    Public Property OrgAddressAlign() As String

        Get
            If (Not IsAffected) Then
                Return m_OrgAddressAlign
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrgAddressAlign") Then
                    Throw New ExpressionFoundException("OrgAddressAlign")
                End If
                m_OrgAddressAlign = Value
                DirtyFields("OrgAddressAlign") = "OrgAddressAlign"
                AssignmentParams("@param_OrgAddressAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String Cpi for the address, unlike every other Cpi member, which is numeric.
    ''' </summary>
    Public Property OrgAddressCpi() As String
        Get
            If (Not IsAffected) Then
                Return m_OrgAddressCpi
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrgAddressCpi") Then
                    Throw New ExpressionFoundException("OrgAddressCpi")
                End If
                m_OrgAddressCpi = Value
                DirtyFields("OrgAddressCpi") = "OrgAddressCpi"
                AssignmentParams("@param_OrgAddressCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property DocumentId() As Integer
        Get
            If (Not IsAffected) Then
                Return m_DocumentId
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DocumentId") Then
                    Throw New ExpressionFoundException("DocumentId")
                End If
                m_DocumentId = Value
                DirtyFields("DocumentId") = "DocumentId"
                AssignmentParams("@param_DocumentId") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte flag loaded from DoNotPrint. Nothing in this class acts on it, so honoring it is up to
    ''' the caller.
    ''' </summary>
    Public Property DoNotPrint() As Byte
        Get
            If (Not IsAffected) Then
                Return m_DoNotPrint
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DoNotPrint") Then
                    Throw New ExpressionFoundException("DoNotPrint")
                End If
                m_DoNotPrint = Value
                DirtyFields("DoNotPrint") = "DoNotPrint"
                AssignmentParams("@param_DoNotPrint") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property

    Public Property PrintAbstract() As Byte
        Get
            If (Not IsAffected) Then
                Return m_PrintAbstract
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrintAbstract") Then
                    Throw New ExpressionFoundException("PrintAbstract")
                End If
                m_PrintAbstract = Value
                DirtyFields("PrintAbstract") = "PrintAbstract"
                AssignmentParams("@param_PrintAbstract") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte format code, loaded from PaperFormat. It is not checked against PaperHeight or
    ''' PaperWidth.
    ''' </summary>
    Public Property PaperFormat() As Byte
        Get
            If (Not IsAffected) Then
                Return m_PaperFormat
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PaperFormat") Then
                    Throw New ExpressionFoundException("PaperFormat")
                End If
                m_PaperFormat = Value
                DirtyFields("PaperFormat") = "PaperFormat"
                AssignmentParams("@param_PaperFormat") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte flag for copies. It does not depend on CopyMessage being set, so each can change
    ''' without the other.
    ''' </summary>
    Public Property IndicateCopy() As Byte
        Get
            If (Not IsAffected) Then
                Return m_IndicateCopy
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_IndicateCopy") Then
                    Throw New ExpressionFoundException("IndicateCopy")
                End If
                m_IndicateCopy = Value
                DirtyFields("IndicateCopy") = "IndicateCopy"
                AssignmentParams("@param_IndicateCopy") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copy message text. Assigning "" marks "CopyMessage" as dirty just as non-empty text would.
    ''' </summary>
    Public Property CopyMessage() As String
        Get
            If (Not IsAffected) Then
                Return m_CopyMessage
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CopyMessage") Then
                    Throw New ExpressionFoundException("CopyMessage")
                End If
                m_CopyMessage = Value
                DirtyFields("CopyMessage") = "CopyMessage"
                AssignmentParams("@param_CopyMessage") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property CopyMessageAlign() As Byte
        Get
            If (Not IsAffected) Then
                Return m_CopyMessageAlign
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CopyMessageAlign") Then
                    Throw New ExpressionFoundException("CopyMessageAlign")
                End If
                m_CopyMessageAlign = Value
                DirtyFields("CopyMessageAlign") = "CopyMessageAlign"
                AssignmentParams("@param_CopyMessageAlign") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte style code for the copy message, loaded from CopyMessageStyle.
    ''' </summary>
    Public Property CopyMessageStyle() As Byte
        Get
            If (Not IsAffected) Then
                Return m_CopyMessageStyle
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CopyMessageStyle") Then
                    Throw New ExpressionFoundException("CopyMessageStyle")
                End If
                m_CopyMessageStyle = Value
                DirtyFields("CopyMessageStyle") = "CopyMessageStyle"
                AssignmentParams("@param_CopyMessageStyle") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte Cpi for the copy message, following the same Byte pattern as the other message Cpi
    ''' members.
    ''' </summary>
    Public Property CopyMessageCpi() As Byte
        Get
            If (Not IsAffected) Then
                Return m_CopyMessageCpi
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CopyMessageCpi") Then
                    Throw New ExpressionFoundException("CopyMessageCpi")
                End If
                m_CopyMessageCpi = Value
                DirtyFields("CopyMessageCpi") = "CopyMessageCpi"
                AssignmentParams("@param_CopyMessageCpi") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte code loaded from PrintTextFormat and queued unchecked.
    ''' </summary>
    Public Property PrintTextFormat() As Byte
        Get
            If (Not IsAffected) Then
                Return m_PrintTextFormat
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrintTextFormat") Then
                    Throw New ExpressionFoundException("PrintTextFormat")
                End If
                m_PrintTextFormat = Value
                DirtyFields("PrintTextFormat") = "PrintTextFormat"
                AssignmentParams("@param_PrintTextFormat") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte setting, read from the PrintPrePurInfo column under the same name.
    ''' </summary>
    Public Property PrintPrePurInfo() As Byte
        Get
            If (Not IsAffected) Then
                Return m_PrintPrePurInfo
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_PrintPrePurInfo") Then
                    Throw New ExpressionFoundException("PrintPrePurInfo")
                End If
                m_PrintPrePurInfo = Value
                DirtyFields("PrintPrePurInfo") = "PrintPrePurInfo"
                AssignmentParams("@param_PrintPrePurInfo") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte setting. Changing it does not clear or set AutoCutterSequence, so the two are saved
    ''' independently.
    ''' </summary>
    Public Property AutoCutter() As Byte
        Get
            If (Not IsAffected) Then
                Return m_AutoCutter
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AutoCutter") Then
                    Throw New ExpressionFoundException("AutoCutter")
                End If
                m_AutoCutter = Value
                DirtyFields("AutoCutter") = "AutoCutter"
                AssignmentParams("@param_AutoCutter") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String sequence, stored and queued exactly as given, including any control characters it
    ''' contains.
    ''' </summary>
    Public Property AutoCutterSequence() As String
        Get
            If (Not IsAffected) Then
                Return m_AutoCutterSequence
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_AutoCutterSequence") Then
                    Throw New ExpressionFoundException("AutoCutterSequence")
                End If
                m_AutoCutterSequence = Value
                DirtyFields("AutoCutterSequence") = "AutoCutterSequence"
                AssignmentParams("@param_AutoCutterSequence") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte setting paired by name with CashDrawerSequence, but with its own dirty entry and key.
    ''' </summary>
    Public Property CashDrawer() As Byte
        Get
            If (Not IsAffected) Then
                Return m_CashDrawer
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CashDrawer") Then
                    Throw New ExpressionFoundException("CashDrawer")
                End If
                m_CashDrawer = Value
                DirtyFields("CashDrawer") = "CashDrawer"
                AssignmentParams("@param_CashDrawer") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    Public Property CashDrawerSequence() As String
        Get
            If (Not IsAffected) Then
                Return m_CashDrawerSequence
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_CashDrawerSequence") Then
                    Throw New ExpressionFoundException("CashDrawerSequence")
                End If
                m_CashDrawerSequence = Value
                DirtyFields("CashDrawerSequence") = "CashDrawerSequence"
                AssignmentParams("@param_CashDrawerSequence") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption text read from DiscountCaption. Nothing or "" is accepted.
    ''' </summary>
    Public Property DiscountCaption() As String
        Get
            If (Not IsAffected) Then
                Return m_DiscountCaption
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_DiscountCaption") Then
                    Throw New ExpressionFoundException("DiscountCaption")
                End If
                m_DiscountCaption = Value
                DirtyFields("DiscountCaption") = "DiscountCaption"
                AssignmentParams("@param_DiscountCaption") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Byte ordering value; the reader converts it with CType to Byte, which is the same type as
    ''' System.Byte used elsewhere.
    ''' </summary>
    Public Property SubHeaderOrder() As Byte
        Get
            If (Not IsAffected) Then
                Return m_SubHeaderOrder
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_SubHeaderOrder") Then
                    Throw New ExpressionFoundException("SubHeaderOrder")
                End If
                m_SubHeaderOrder = Value
                DirtyFields("SubHeaderOrder") = "SubHeaderOrder"
                AssignmentParams("@param_SubHeaderOrder") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Second ordering Byte. Setting it leaves OrderBy and OrderBy3 unmarked.
    ''' </summary>
    Public Property OrderBy2() As Byte
        Get
            If (Not IsAffected) Then
                Return m_OrderBy2
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrderBy2") Then
                    Throw New ExpressionFoundException("OrderBy2")
                End If
                m_OrderBy2 = Value
                DirtyFields("OrderBy2") = "OrderBy2"
                AssignmentParams("@param_OrderBy2") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Third ordering Byte, the last property read by the loader and the last one declared.
    ''' </summary>
    Public Property OrderBy3() As Byte
        Get
            If (Not IsAffected) Then
                Return m_OrderBy3
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Get
        Set(ByVal Value As Byte)
            If (Not IsAffected) Then
                If ExpressionParams.ContainsKey("@param_OrderBy3") Then
                    Throw New ExpressionFoundException("OrderBy3")
                End If
                m_OrderBy3 = Value
                DirtyFields("OrderBy3") = "OrderBy3"
                AssignmentParams("@param_OrderBy3") = Value
            Else
                Throw New NoCurrentPrintSettingException()
            End If
        End Set
    End Property

#End Region 'PrintSetting Table Row Properties

#Region " SetFieldValuesToFieldMembers"
    'Onwards represents edit changes
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' Copies the reader's current row into the members. For each column, GetOrdinal finds it
        ' by name, IsDBNull skips NULLs so those members keep their previous values, and CType
        ' converts the rest. The reader must already be positioned on a row; the method neither
        ' advances it nor closes it on success.
        Try
            ' GetOrdinal is called twice per column, once for the NULL test and once for the read.
            ' A missing column throws IndexOutOfRangeException here, which is handled by the first
            ' Catch.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SettingNo"))) Then
                ' CType on the Object from GetValue uses Visual Basic conversion, so a column of
                ' another numeric type is converted rather than rejected, unless the value does
                ' not fit.
                Me.m_SettingNo = CType(Reader.GetValue(Reader.GetOrdinal("SettingNo")), System.Int32)
            End If
            ' A Part value of 256 cannot fit a Byte, so CType throws OverflowException, the
            ' general Catch closes the reader, and the exception propagates.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("Part"))) Then
                Me.m_Part = CType(Reader.GetValue(Reader.GetOrdinal("Part")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ModuleName"))) Then
                Me.m_ModuleName = CType(Reader.GetValue(Reader.GetOrdinal("ModuleName")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SettingName"))) Then
                Me.m_SettingName = CType(Reader.GetValue(Reader.GetOrdinal("SettingName")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrderInDetailSection"))) Then
                Me.m_OrderInDetailSection = CType(Reader.GetValue(Reader.GetOrdinal("OrderInDetailSection")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrderBy"))) Then
                Me.m_OrderBy = CType(Reader.GetValue(Reader.GetOrdinal("OrderBy")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PaperHeight"))) Then
                ' Columns are read in declaration order, so if one fails, the members before it
                ' already hold the new row's values while those after it keep their old ones.
                Me.m_PaperHeight = CType(Reader.GetValue(Reader.GetOrdinal("PaperHeight")), System.Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PaperWidth"))) Then
                Me.m_PaperWidth = CType(Reader.GetValue(Reader.GetOrdinal("PaperWidth")), System.Double)
            End If

            ' CPI converts to Int32, while the Cpi columns further down convert to Byte, matching
            ' each member's declared type.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CPI"))) Then
                Me.m_CPI = CType(Reader.GetValue(Reader.GetOrdinal("CPI")), System.Int32)
            End If
            ' String columns pass through CType to String, so a non-string column would be
            ' converted to its text form rather than failing.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderControls"))) Then
                Me.m_HeaderControls = CType(Reader.GetValue(Reader.GetOrdinal("HeaderControls")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderProperties"))) Then
                Me.m_HeaderProperties = CType(Reader.GetValue(Reader.GetOrdinal("HeaderProperties")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderValues"))) Then
                Me.m_HeaderValues = CType(Reader.GetValue(Reader.GetOrdinal("HeaderValues")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DetailControls"))) Then
                Me.m_DetailControls = CType(Reader.GetValue(Reader.GetOrdinal("DetailControls")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DetailProperties"))) Then
                Me.m_DetailProperties = CType(Reader.GetValue(Reader.GetOrdinal("DetailProperties")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DetailValues"))) Then
                Me.m_DetailValues = CType(Reader.GetValue(Reader.GetOrdinal("DetailValues")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterControls"))) Then
                Me.m_FooterControls = CType(Reader.GetValue(Reader.GetOrdinal("FooterControls")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterProperties"))) Then
                Me.m_FooterProperties = CType(Reader.GetValue(Reader.GetOrdinal("FooterProperties")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterValues"))) Then
                Me.m_FooterValues = CType(Reader.GetValue(Reader.GetOrdinal("FooterValues")), String)
            End If
            ' Line counts convert to Int32. A NULL here keeps, for example, a previously loaded 5
            ' rather than resetting it to 0.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LinesInHeader"))) Then
                Me.m_LinesInHeader = CType(Reader.GetValue(Reader.GetOrdinal("LinesInHeader")), System.Int32)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LinesInDetail"))) Then
                Me.m_LinesInDetail = CType(Reader.GetValue(Reader.GetOrdinal("LinesInDetail")), System.Int32)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LinesInFooter"))) Then
                Me.m_LinesInFooter = CType(Reader.GetValue(Reader.GetOrdinal("LinesInFooter")), System.Int32)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SkipLinesAtTop"))) Then
                Me.m_SkipLinesAtTop = CType(Reader.GetValue(Reader.GetOrdinal("SkipLinesAtTop")), System.Int32)
            End If
            ' The column name must be spelled SkipLinesAtBotton, exactly as shown, or GetOrdinal
            ' fails and the ApplicationException below is raised.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SkipLinesAtBotton"))) Then
                Me.m_SkipLinesAtBotton = CType(Reader.GetValue(Reader.GetOrdinal("SkipLinesAtBotton")), System.Int32)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ForwardFeed"))) Then
                Me.m_ForwardFeed = CType(Reader.GetValue(Reader.GetOrdinal("ForwardFeed")), System.Int32)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("ReverseFeed"))) Then
                Me.m_ReverseFeed = CType(Reader.GetValue(Reader.GetOrdinal("ReverseFeed")), System.Int32)
            End If
            ' Message columns are loaded one by one. A NULL HeaderMessage2 does not prevent
            ' HeaderMessage3 from loading.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage1"))) Then
                Me.m_HeaderMessage1 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage1")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage2"))) Then
                Me.m_HeaderMessage2 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage2")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage3"))) Then
                Me.m_HeaderMessage3 = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessage3")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage1"))) Then
                Me.m_FooterMessage1 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage1")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage2"))) Then
                Me.m_FooterMessage2 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage2")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage3"))) Then
                Me.m_FooterMessage3 = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessage3")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessage1"))) Then
                Me.m_DetailMessage1 = CType(Reader.GetValue(Reader.GetOrdinal("DetailMessage1")), String)
            End If
            ' Style and alignment codes convert to Byte, so a negative column value throws
            ' OverflowException and ends the load.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderStyle"))) Then
                Me.m_HeaderStyle = CType(Reader.GetValue(Reader.GetOrdinal("HeaderStyle")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterStyle"))) Then
                Me.m_FooterStyle = CType(Reader.GetValue(Reader.GetOrdinal("FooterStyle")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DetailStyle"))) Then
                Me.m_DetailStyle = CType(Reader.GetValue(Reader.GetOrdinal("DetailStyle")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderAlign"))) Then
                Me.m_HeaderAlign = CType(Reader.GetValue(Reader.GetOrdinal("HeaderAlign")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterAlign"))) Then
                Me.m_FooterAlign = CType(Reader.GetValue(Reader.GetOrdinal("FooterAlign")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DetailAlign"))) Then
                Me.m_DetailAlign = CType(Reader.GetValue(Reader.GetOrdinal("DetailAlign")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderSectionRepeat"))) Then
                ' CType to Boolean accepts a bit column, and also numbers (non-zero gives True) or
                ' the strings "True" and "False".
                Me.m_HeaderSectionRepeat = CType(Reader.GetValue(Reader.GetOrdinal("HeaderSectionRepeat")), System.Boolean)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessageRepeat"))) Then
                Me.m_HeaderMessageRepeat = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessageRepeat")), System.Boolean)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessageRepeat"))) Then
                Me.m_DetailMessageRepeat = CType(Reader.GetValue(Reader.GetOrdinal("DetailMessageRepeat")), System.Boolean)
            End If
            ' The per-section Cpi columns convert to Byte, unlike the Int32 CPI column above.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessageCpi"))) Then
                Me.m_HeaderMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("HeaderMessageCpi")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessageCpi"))) Then
                Me.m_DetailMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("DetailMessageCpi")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessageCpi"))) Then
                Me.m_FooterMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("FooterMessageCpi")), System.Byte)
            End If
            ' PrintOrgName and OrgNameRepeat convert to Byte, not Boolean, so a bit column arrives
            ' as 0 or 1.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PrintOrgName"))) Then
                Me.m_PrintOrgName = CType(Reader.GetValue(Reader.GetOrdinal("PrintOrgName")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameRepeat"))) Then
                Me.m_OrgNameRepeat = CType(Reader.GetValue(Reader.GetOrdinal("OrgNameRepeat")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameStyle"))) Then
                Me.m_OrgNameStyle = CType(Reader.GetValue(Reader.GetOrdinal("OrgNameStyle")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameAlign"))) Then
                Me.m_OrgNameAlign = CType(Reader.GetValue(Reader.GetOrdinal("OrgNameAlign")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameCpi"))) Then
                Me.m_OrgNameCpi = CType(Reader.GetValue(Reader.GetOrdinal("OrgNameCpi")), System.Byte)
            End If
            ' Acknowledgement columns are loaded in the same order as their fields are declared.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PrintAcknowledgement"))) Then
                Me.m_PrintAcknowledgement = CType(Reader.GetValue(Reader.GetOrdinal("PrintAcknowledgement")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AcknowledgementPosition"))) Then
                Me.m_AcknowledgementPosition = CType(Reader.GetValue(Reader.GetOrdinal("AcknowledgementPosition")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AcknowledgementRepeatType"))) Then
                Me.m_AcknowledgementRepeatType = CType(Reader.GetValue(Reader.GetOrdinal("AcknowledgementRepeatType")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AcknowledgementType"))) Then
                Me.m_AcknowledgementType = CType(Reader.GetValue(Reader.GetOrdinal("AcknowledgementType")), System.Byte)
            End If
            ' Section message text and its five Byte settings follow; a NULL in any of them
            ' affects only that member.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SectionMessage"))) Then
                Me.m_SectionMessage = CType(Reader.GetValue(Reader.GetOrdinal("SectionMessage")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SectionMessageStyle"))) Then
                Me.m_SectionMessageStyle = CType(Reader.GetValue(Reader.GetOrdinal("SectionMessageStyle")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SectionMessageAlign"))) Then
                Me.m_SectionMessageAlign = CType(Reader.GetValue(Reader.GetOrdinal("SectionMessageAlign")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LinesBeforeSectionMessage"))) Then
                Me.m_LinesBeforeSectionMessage = CType(Reader.GetValue(Reader.GetOrdinal("LinesBeforeSectionMessage")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LinesAfterSectionMessage"))) Then
                Me.m_LinesAfterSectionMessage = CType(Reader.GetValue(Reader.GetOrdinal("LinesAfterSectionMessage")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SectionMessageCpi"))) Then
                Me.m_SectionMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("SectionMessageCpi")), System.Byte)
            End If
            ' Margins convert to Double, so a decimal column value such as 0.75 becomes the Double
            ' 0.75.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("TopMargin"))) Then
                Me.m_TopMargin = CType(Reader.GetValue(Reader.GetOrdinal("TopMargin")), System.Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("LeftMargin"))) Then
                Me.m_LeftMargin = CType(Reader.GetValue(Reader.GetOrdinal("LeftMargin")), System.Double)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("BottomMargin"))) Then
                Me.m_BottomMargin = CType(Reader.GetValue(Reader.GetOrdinal("BottomMargin")), System.Double)
            End If
            ' The address settings convert to String, so a numeric column value such as 2 becomes
            ' the text "2".
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressStyle"))) Then
                Me.m_OrgAddressStyle = CType(Reader.GetValue(Reader.GetOrdinal("OrgAddressStyle")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressAlign"))) Then
                Me.m_OrgAddressAlign = CType(Reader.GetValue(Reader.GetOrdinal("OrgAddressAlign")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressCpi"))) Then
                Me.m_OrgAddressCpi = CType(Reader.GetValue(Reader.GetOrdinal("OrgAddressCpi")), String)
            End If
            ' DocumentId converts to Int32; a value outside the Int32 range throws
            ' OverflowException.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DocumentId"))) Then
                Me.m_DocumentId = CType(Reader.GetValue(Reader.GetOrdinal("DocumentId")), System.Int32)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DoNotPrint"))) Then
                Me.m_DoNotPrint = CType(Reader.GetValue(Reader.GetOrdinal("DoNotPrint")), System.Byte)
            End If
            ' The remaining settings follow the same NULL-skip and convert pattern, ending with
            ' the three ordering Bytes.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PrintAbstract"))) Then
                Me.m_PrintAbstract = CType(Reader.GetValue(Reader.GetOrdinal("PrintAbstract")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PaperFormat"))) Then
                Me.m_PaperFormat = CType(Reader.GetValue(Reader.GetOrdinal("PaperFormat")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("IndicateCopy"))) Then
                Me.m_IndicateCopy = CType(Reader.GetValue(Reader.GetOrdinal("IndicateCopy")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessage"))) Then
                Me.m_CopyMessage = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessage")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageAlign"))) Then
                Me.m_CopyMessageAlign = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessageAlign")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageStyle"))) Then
                Me.m_CopyMessageStyle = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessageStyle")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageCpi"))) Then
                Me.m_CopyMessageCpi = CType(Reader.GetValue(Reader.GetOrdinal("CopyMessageCpi")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PrintTextFormat"))) Then
                Me.m_PrintTextFormat = CType(Reader.GetValue(Reader.GetOrdinal("PrintTextFormat")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("PrintPrePurInfo"))) Then
                Me.m_PrintPrePurInfo = CType(Reader.GetValue(Reader.GetOrdinal("PrintPrePurInfo")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AutoCutter"))) Then
                Me.m_AutoCutter = CType(Reader.GetValue(Reader.GetOrdinal("AutoCutter")), System.Byte)
            End If
            ' The sequence strings are copied without alteration, so the member holds the same
            ' characters the column returned.
            If (Not Reader.IsDBNull(Reader.GetOrdinal("AutoCutterSequence"))) Then
                Me.m_AutoCutterSequence = CType(Reader.GetValue(Reader.GetOrdinal("AutoCutterSequence")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CashDrawer"))) Then
                Me.m_CashDrawer = CType(Reader.GetValue(Reader.GetOrdinal("CashDrawer")), System.Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("CashDrawerSequence"))) Then
                Me.m_CashDrawerSequence = CType(Reader.GetValue(Reader.GetOrdinal("CashDrawerSequence")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("DiscountCaption"))) Then
                Me.m_DiscountCaption = CType(Reader.GetValue(Reader.GetOrdinal("DiscountCaption")), String)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("SubHeaderOrder"))) Then
                ' The last three columns use Byte rather than System.Byte; they are the same type,
                ' so the conversion is identical.
                Me.m_SubHeaderOrder = CType(Reader.GetValue(Reader.GetOrdinal("SubHeaderOrder")), Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrderBy2"))) Then
                Me.m_OrderBy2 = CType(Reader.GetValue(Reader.GetOrdinal("OrderBy2")), Byte)
            End If
            If (Not Reader.IsDBNull(Reader.GetOrdinal("OrderBy3"))) Then
                Me.m_OrderBy3 = CType(Reader.GetValue(Reader.GetOrdinal("OrderBy3")), Byte)
            End If
            'Onwards represents edit changes
        Catch e As System.IndexOutOfRangeException
            ' The reader is closed before the replacement exception is thrown, so a caller that
            ' catches it must not read from the reader again.
            Reader.Close()
            ' Wraps the missing-column failure together with the table name. With Table set to
            ' "PrintSettings", the text reads "The Field " plus the exception's message plus "
            ' does not exist in table PrintSettings".
            Throw New System.ApplicationException("The Field " + e.Message + " does not exist in table " + Me.Table)
        Catch e As System.Exception
            ' Any other failure, such as an OverflowException from a conversion, also closes the
            ' reader before leaving.
            Reader.Close()
            ' The caught exception is thrown again after the reader is closed, so callers see the
            ' original exception type.
            Throw e
        End Try
    End Sub

#End Region 'SetFieldValuesToFieldMembers

#Region " Class Constructors Generic"
    'Class Constructors
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Takes the connection and an optional transaction for the base class, then sets Table,
        ' which the missing-column message in SetFieldValuesToFieldMembers includes.
        MyBase.New(Connection, Transaction)
        'Add onward each time a new table's rows are to be manipulated
        Me.Table = "PrintSettings"

    End Sub
    ''' <summary>
    ''' Variant that also passes a condition string and a lock flag to the base constructor;
    ''' IsLockRequired defaults to False and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The base constructor runs before Table is assigned on the next line, so Table holds
        ' "PrintSettings" only after it returns.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors set the same table name, so every instance of a subclass works against
        ' PrintSettings unless a subclass assigns Table again afterwards.
        Me.Table = "PrintSettings"

    End Sub
#End Region

End Class

#End Region 'PrintSetting Class
#End Region
