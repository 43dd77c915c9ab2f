' Maps one row of the WPrintSettingMessage table onto a serializable object. The row holds header,
' detail, footer and copy message texts and their style, alignment, CPI and repeat settings, plus
' the organisation name and address settings. A constructor passes the connection, optional
' transaction and optional condition to GenericWrapper and then sets Table.
' SetFieldValuesToFieldMembers fills the private fields from an IDataReader row. Each property
' getter and setter works only while IsAffected is False. A setter refuses a column that already
' has an entry in ExpressionParams; otherwise it records the column in DirtyFields and the value
' in AssignmentParams for later persistence.
Imports Fennoren
Imports Fennoren.PrintConstants
Imports Fennoren.ShopaidExceptions

''' <summary>
''' Marks the class as serializable, so its private setting fields can be serialized. They are
''' strings, bytes, Booleans and one Integer, and all of these types are serializable.
''' </summary>
<Serializable()> _
 Public MustInherit Class GenericWPrintSettingMessage
    Inherits GenericWrapper
    ''' <summary>
    ''' Backing value for the DocumentId column. It stays 0 until a reader row with a non-null
    ''' DocumentId is mapped or the property is assigned.
    ''' </summary>
    Private m_DocumentId As Integer
    ''' <summary>
    ''' Header text lines one to three. They stay Nothing until loaded or assigned, because a NULL
    ''' column is skipped during mapping rather than turned into an empty string.
    ''' </summary>
    Private m_HeaderMessage1 As String
    Private m_HeaderMessage2 As String
    Private m_HeaderMessage3 As String
    ''' <summary>
    ''' Footer text lines, handled the same way as the header lines: Nothing when the column was
    ''' NULL or never set.
    ''' </summary>
    Private m_FooterMessage1 As String
    Private m_FooterMessage2 As String
    Private m_FooterMessage3 As String
    ''' <summary>
    ''' A single detail message line. Unlike header and footer it has no second or third line.
    ''' </summary>
    Private m_DetailMessage1 As String
    ''' <summary>
    ''' Header, footer and detail styles are kept as strings, while the organisation-name and
    ''' copy-message styles further down are bytes. Conversions from the reader follow each field's
    ''' declared type.
    ''' </summary>
    Private m_HeaderStyle As String
    Private m_FooterStyle As String
    Private m_DetailStyle As String
    ''' <summary>
    ''' Alignment codes as bytes, so each holds 0 to 255. A larger database value raises
    ''' OverflowException when it is converted during mapping.
    ''' </summary>
    Private m_HeaderAlign As Byte
    Private m_FooterAlign As Byte
    Private m_DetailAlign As Byte
    ''' <summary>
    ''' The repeat flags for header section, header message and detail message are Boolean. The
    ''' organisation-name repeat below is a Byte instead.
    ''' </summary>
    Private m_HeaderSectionRepeat As Boolean
    Private m_HeaderMessageRepeat As Boolean
    Private m_DetailMessageRepeat As Boolean
    ''' <summary>
    ''' Per-section CPI values as bytes. Like the other Byte fields, a database value outside 0 to
    ''' 255 fails conversion in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_HeaderMessageCpi As Byte
    Private m_DetailMessageCpi As Byte
    Private m_FooterMessageCpi As Byte
    ''' <summary>
    ''' Organisation-name settings are all stored as bytes, including PrintOrgName and
    ''' OrgNameRepeat, which are numeric codes rather than Booleans.
    ''' </summary>
    Private m_PrintOrgName As Byte
    Private m_OrgNameRepeat As Byte
    Private m_OrgNameStyle As Byte
    Private m_OrgNameAlign As Byte
    Private m_OrgNameCpi As Byte
    ''' <summary>
    ''' Organisation-address style, align and CPI are declared as String, unlike their
    ''' organisation-name counterparts. Mapping and the property setters therefore carry them as
    ''' text.
    ''' </summary>
    Private m_OrgAddressStyle As String
    Private m_OrgAddressAlign As String
    Private m_OrgAddressCpi As String
    ''' <summary>
    ''' Copy message text with its own alignment, style and CPI bytes, read and written the same way
    ''' as the other fields.
    ''' </summary>
    Private m_CopyMessage As String
    Private m_CopyMessageAlign As Byte
    Private m_CopyMessageStyle As Byte
    Private m_CopyMessageCpi As Byte
    Public Property DocumentId() As Integer
        Get
            ' The read is refused while IsAffected is True, so a caller cannot see a field value
            ' in that state even though the field still holds its last loaded or assigned value.
            If Not IsAffected Then
                Return m_DocumentId
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The same IsAffected guard applies to writes, so no field, DirtyFields entry or
            ' AssignmentParams entry changes when the exception is thrown.
            If Not IsAffected Then
                ' A column that already has an expression parameter cannot also take a plain
                ' value. Checking first means that a rejected set leaves the field, DirtyFields
                ' and AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_DocumentId") Then
                    Throw New ExpressionFoundException("DocumentId")
                Else
                    m_DocumentId = Value
                    ' Key and value are both the column name, so assigning DocumentId twice writes
                    ' to the same key instead of adding a second entry for the column.
                    DirtyFields.Item("DocumentId") = "DocumentId"
                    ' The latest assigned value is stored under the parameter name
                    ' "@param_DocumentId". That name matches the key checked in ExpressionParams,
                    ' so both collections use one naming scheme per column.
                    AssignmentParams.Item("@param_DocumentId") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property HeaderMessage1() As String
        Get
            If Not IsAffected Then
                Return m_HeaderMessage1
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            ' Order matters: the IsAffected check comes before the expression check, so a call
            ' with IsAffected True throws NoCurrentWPrintSettingMessageException even when an
            ' expression also exists.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderMessage1") Then
                    Throw New ExpressionFoundException("HeaderMessage1")
                Else
                    m_HeaderMessage1 = Value
                    DirtyFields.Item("HeaderMessage1") = "HeaderMessage1"
                    AssignmentParams.Item("@param_HeaderMessage1") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property HeaderMessage2() As String
        Get
            If Not IsAffected Then
                Return m_HeaderMessage2
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderMessage2") Then
                    Throw New ExpressionFoundException("HeaderMessage2")
                Else
                    m_HeaderMessage2 = Value
                    DirtyFields.Item("HeaderMessage2") = "HeaderMessage2"
                    AssignmentParams.Item("@param_HeaderMessage2") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Third header line. As with the others, the field is written only after both guards pass, so
    ''' a failed set never leaves the field and AssignmentParams out of step.
    ''' </summary>
    Public Property HeaderMessage3() As String
        Get
            If Not IsAffected Then
                Return m_HeaderMessage3
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderMessage3") Then
                    Throw New ExpressionFoundException("HeaderMessage3")
                Else
                    m_HeaderMessage3 = Value
                    DirtyFields.Item("HeaderMessage3") = "HeaderMessage3"
                    AssignmentParams.Item("@param_HeaderMessage3") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property FooterMessage1() As String
        Get
            If Not IsAffected Then
                Return m_FooterMessage1
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FooterMessage1") Then
                    Throw New ExpressionFoundException("FooterMessage1")
                Else
                    m_FooterMessage1 = Value
                    DirtyFields.Item("FooterMessage1") = "FooterMessage1"
                    AssignmentParams.Item("@param_FooterMessage1") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Second footer line. A successful set marks only this column dirty; the other footer lines
    ''' are not touched.
    ''' </summary>
    Public Property FooterMessage2() As String
        Get
            If Not IsAffected Then
                Return m_FooterMessage2
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FooterMessage2") Then
                    Throw New ExpressionFoundException("FooterMessage2")
                Else
                    m_FooterMessage2 = Value
                    DirtyFields.Item("FooterMessage2") = "FooterMessage2"
                    AssignmentParams.Item("@param_FooterMessage2") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property FooterMessage3() As String
        Get
            If Not IsAffected Then
                Return m_FooterMessage3
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FooterMessage3") Then
                    Throw New ExpressionFoundException("FooterMessage3")
                Else
                    m_FooterMessage3 = Value
                    DirtyFields.Item("FooterMessage3") = "FooterMessage3"
                    AssignmentParams.Item("@param_FooterMessage3") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' The single detail message line. A value loaded from the reader is not marked dirty; only a
    ''' set through this property adds it to DirtyFields.
    ''' </summary>
    Public Property DetailMessage1() As String
        Get
            If Not IsAffected Then
                Return m_DetailMessage1
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DetailMessage1") Then
                    Throw New ExpressionFoundException("DetailMessage1")
                Else
                    m_DetailMessage1 = Value
                    DirtyFields.Item("DetailMessage1") = "DetailMessage1"
                    AssignmentParams.Item("@param_DetailMessage1") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Header style text. The value is not checked against any set of styles here; any string,
    ''' including Nothing, is stored as given.
    ''' </summary>
    Public Property HeaderStyle() As String
        Get
            If Not IsAffected Then
                Return m_HeaderStyle
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderStyle") Then
                    Throw New ExpressionFoundException("HeaderStyle")
                Else
                    m_HeaderStyle = Value
                    DirtyFields.Item("HeaderStyle") = "HeaderStyle"
                    AssignmentParams.Item("@param_HeaderStyle") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property FooterStyle() As String
        Get
            If Not IsAffected Then
                Return m_FooterStyle
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FooterStyle") Then
                    Throw New ExpressionFoundException("FooterStyle")
                Else
                    m_FooterStyle = Value
                    DirtyFields.Item("FooterStyle") = "FooterStyle"
                    AssignmentParams.Item("@param_FooterStyle") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Detail style text. It behaves like the header and footer styles and shares no state with
    ''' them.
    ''' </summary>
    Public Property DetailStyle() As String
        Get
            If Not IsAffected Then
                Return m_DetailStyle
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DetailStyle") Then
                    Throw New ExpressionFoundException("DetailStyle")
                Else
                    m_DetailStyle = Value
                    DirtyFields.Item("DetailStyle") = "DetailStyle"
                    AssignmentParams.Item("@param_DetailStyle") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Header alignment byte. Because the setter takes a Byte, an out-of-range number from the
    ''' caller fails during conversion before this setter runs.
    ''' </summary>
    Public Property HeaderAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_HeaderAlign
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderAlign") Then
                    Throw New ExpressionFoundException("HeaderAlign")
                Else
                    m_HeaderAlign = Value
                    DirtyFields.Item("HeaderAlign") = "HeaderAlign"
                    AssignmentParams.Item("@param_HeaderAlign") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Footer alignment byte, recorded under "FooterAlign". Setting 0 is a real assignment and is
    ''' still marked dirty.
    ''' </summary>
    Public Property FooterAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_FooterAlign
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FooterAlign") Then
                    Throw New ExpressionFoundException("FooterAlign")
                Else
                    m_FooterAlign = Value
                    DirtyFields.Item("FooterAlign") = "FooterAlign"
                    AssignmentParams.Item("@param_FooterAlign") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Detail alignment byte. It has the same guards and collection updates as the header and
    ''' footer alignment.
    ''' </summary>
    Public Property DetailAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_DetailAlign
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DetailAlign") Then
                    Throw New ExpressionFoundException("DetailAlign")
                Else
                    m_DetailAlign = Value
                    DirtyFields.Item("DetailAlign") = "DetailAlign"
                    AssignmentParams.Item("@param_DetailAlign") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Header-section repeat flag. Setting False is still recorded in DirtyFields and
    ''' AssignmentParams, so it differs from leaving the column untouched.
    ''' </summary>
    Public Property HeaderSectionRepeat() As Boolean
        Get
            If Not IsAffected Then
                Return m_HeaderSectionRepeat
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderSectionRepeat") Then
                    Throw New ExpressionFoundException("HeaderSectionRepeat")
                Else
                    m_HeaderSectionRepeat = Value
                    DirtyFields.Item("HeaderSectionRepeat") = "HeaderSectionRepeat"
                    AssignmentParams.Item("@param_HeaderSectionRepeat") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Header-message repeat flag, kept separate from the header-section flag with its own dirty
    ''' and parameter keys.
    ''' </summary>
    Public Property HeaderMessageRepeat() As Boolean
        Get
            If Not IsAffected Then
                Return m_HeaderMessageRepeat
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderMessageRepeat") Then
                    Throw New ExpressionFoundException("HeaderMessageRepeat")
                Else
                    m_HeaderMessageRepeat = Value
                    DirtyFields.Item("HeaderMessageRepeat") = "HeaderMessageRepeat"
                    AssignmentParams.Item("@param_HeaderMessageRepeat") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property DetailMessageRepeat() As Boolean
        Get
            If Not IsAffected Then
                Return m_DetailMessageRepeat
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DetailMessageRepeat") Then
                    Throw New ExpressionFoundException("DetailMessageRepeat")
                Else
                    m_DetailMessageRepeat = Value
                    DirtyFields.Item("DetailMessageRepeat") = "DetailMessageRepeat"
                    AssignmentParams.Item("@param_DetailMessageRepeat") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Header message CPI byte, limited to 0 to 255 by its type.
    ''' </summary>
    Public Property HeaderMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_HeaderMessageCpi
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderMessageCpi") Then
                    Throw New ExpressionFoundException("HeaderMessageCpi")
                Else
                    m_HeaderMessageCpi = Value
                    DirtyFields.Item("HeaderMessageCpi") = "HeaderMessageCpi"
                    AssignmentParams.Item("@param_HeaderMessageCpi") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Detail message CPI byte, guarded and recorded like the other CPI values.
    ''' </summary>
    Public Property DetailMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_DetailMessageCpi
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DetailMessageCpi") Then
                    Throw New ExpressionFoundException("DetailMessageCpi")
                Else
                    m_DetailMessageCpi = Value
                    DirtyFields.Item("DetailMessageCpi") = "DetailMessageCpi"
                    AssignmentParams.Item("@param_DetailMessageCpi") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property FooterMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_FooterMessageCpi
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FooterMessageCpi") Then
                    Throw New ExpressionFoundException("FooterMessageCpi")
                Else
                    m_FooterMessageCpi = Value
                    DirtyFields.Item("FooterMessageCpi") = "FooterMessageCpi"
                    AssignmentParams.Item("@param_FooterMessageCpi") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintOrgName is a Byte code, not a Boolean, so any value from 0 to 255 is accepted and
    ''' stored unchanged.
    ''' </summary>
    Public Property PrintOrgName() As Byte
        Get
            If Not IsAffected Then
                Return m_PrintOrgName
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintOrgName") Then
                    Throw New ExpressionFoundException("PrintOrgName")
                Else
                    m_PrintOrgName = Value
                    DirtyFields.Item("PrintOrgName") = "PrintOrgName"
                    AssignmentParams.Item("@param_PrintOrgName") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' OrgNameRepeat is also a Byte code. Unlike the Boolean repeat flags above, values other than
    ''' 0 and 1 pass through unchecked.
    ''' </summary>
    Public Property OrgNameRepeat() As Byte
        Get
            If Not IsAffected Then
                Return m_OrgNameRepeat
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgNameRepeat") Then
                    Throw New ExpressionFoundException("OrgNameRepeat")
                Else
                    m_OrgNameRepeat = Value
                    DirtyFields.Item("OrgNameRepeat") = "OrgNameRepeat"
                    AssignmentParams.Item("@param_OrgNameRepeat") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Organisation-name style as a Byte, in contrast with the string style fields used for the
    ''' header, footer and detail.
    ''' </summary>
    Public Property OrgNameStyle() As Byte
        Get
            If Not IsAffected Then
                Return m_OrgNameStyle
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgNameStyle") Then
                    Throw New ExpressionFoundException("OrgNameStyle")
                Else
                    m_OrgNameStyle = Value
                    DirtyFields.Item("OrgNameStyle") = "OrgNameStyle"
                    AssignmentParams.Item("@param_OrgNameStyle") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property OrgNameAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_OrgNameAlign
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgNameAlign") Then
                    Throw New ExpressionFoundException("OrgNameAlign")
                Else
                    m_OrgNameAlign = Value
                    DirtyFields.Item("OrgNameAlign") = "OrgNameAlign"
                    AssignmentParams.Item("@param_OrgNameAlign") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Organisation-name CPI byte. It is refused while IsAffected is True or when an expression
    ''' exists for the column.
    ''' </summary>
    Public Property OrgNameCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_OrgNameCpi
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgNameCpi") Then
                    Throw New ExpressionFoundException("OrgNameCpi")
                Else
                    m_OrgNameCpi = Value
                    DirtyFields.Item("OrgNameCpi") = "OrgNameCpi"
                    AssignmentParams.Item("@param_OrgNameCpi") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Organisation-address style carried as a String. Mapping converts the reader value to text
    ''' when the column is not NULL.
    ''' </summary>
    Public Property OrgAddressStyle() As String
        Get
            If Not IsAffected Then
                Return m_OrgAddressStyle
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgAddressStyle") Then
                    Throw New ExpressionFoundException("OrgAddressStyle")
                Else
                    m_OrgAddressStyle = Value
                    DirtyFields.Item("OrgAddressStyle") = "OrgAddressStyle"
                    AssignmentParams.Item("@param_OrgAddressStyle") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Organisation-address alignment, also a String here, so its parameter value in
    ''' AssignmentParams is text rather than a byte.
    ''' </summary>
    Public Property OrgAddressAlign() As String
        Get
            If Not IsAffected Then
                Return m_OrgAddressAlign
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgAddressAlign") Then
                    Throw New ExpressionFoundException("OrgAddressAlign")
                Else
                    m_OrgAddressAlign = Value
                    DirtyFields.Item("OrgAddressAlign") = "OrgAddressAlign"
                    AssignmentParams.Item("@param_OrgAddressAlign") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Organisation-address CPI as a String. It uses the same guard order as every other setter.
    ''' </summary>
    Public Property OrgAddressCpi() As String
        Get
            If Not IsAffected Then
                Return m_OrgAddressCpi
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_OrgAddressCpi") Then
                    Throw New ExpressionFoundException("OrgAddressCpi")
                Else
                    m_OrgAddressCpi = Value
                    DirtyFields.Item("OrgAddressCpi") = "OrgAddressCpi"
                    AssignmentParams.Item("@param_OrgAddressCpi") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copy message text. Its style, alignment and CPI are separate Byte properties, each with its
    ''' own dirty key.
    ''' </summary>
    Public Property CopyMessage() As String
        Get
            If Not IsAffected Then
                Return m_CopyMessage
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CopyMessage") Then
                    Throw New ExpressionFoundException("CopyMessage")
                Else
                    m_CopyMessage = Value
                    DirtyFields.Item("CopyMessage") = "CopyMessage"
                    AssignmentParams.Item("@param_CopyMessage") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property CopyMessageAlign() As Byte
        Get
            If Not IsAffected Then
                Return m_CopyMessageAlign
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CopyMessageAlign") Then
                    Throw New ExpressionFoundException("CopyMessageAlign")
                Else
                    m_CopyMessageAlign = Value
                    DirtyFields.Item("CopyMessageAlign") = "CopyMessageAlign"
                    AssignmentParams.Item("@param_CopyMessageAlign") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    Public Property CopyMessageStyle() As Byte
        Get
            If Not IsAffected Then
                Return m_CopyMessageStyle
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CopyMessageStyle") Then
                    Throw New ExpressionFoundException("CopyMessageStyle")
                Else
                    m_CopyMessageStyle = Value
                    DirtyFields.Item("CopyMessageStyle") = "CopyMessageStyle"
                    AssignmentParams.Item("@param_CopyMessageStyle") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copy message CPI byte, the last of the properties. Its set has the same effects as the
    ''' others: field, DirtyFields, then AssignmentParams.
    ''' </summary>
    Public Property CopyMessageCpi() As Byte
        Get
            If Not IsAffected Then
                Return m_CopyMessageCpi
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CopyMessageCpi") Then
                    Throw New ExpressionFoundException("CopyMessageCpi")
                Else
                    m_CopyMessageCpi = Value
                    DirtyFields.Item("CopyMessageCpi") = "CopyMessageCpi"
                    AssignmentParams.Item("@param_CopyMessageCpi") = Value
                End If
            Else
                Throw New NoCurrentWPrintSettingMessageException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Constructor for a wrapper without a condition. The connection and optional transaction go to
    ''' GenericWrapper, and the table name is fixed afterwards.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Table is set once the base constructor returns, so later code in this class sees
        ' "WPrintSettingMessage", including the error message in SetFieldValuesToFieldMembers.
        Table = "WPrintSettingMessage"
    End Sub
    ''' <summary>
    ''' Constructor that also passes a condition string and a lock flag, which defaults to False, to
    ''' GenericWrapper. Transaction defaults to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition, connection, transaction and lock flag are handed to the base constructor
        ' unchanged, in that order.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, the table name is assigned after base construction.
        Table = "WPrintSettingMessage"
    End Sub
    ''' <summary>
    ''' Copies one row from an open reader into the private fields, looking up each column by name.
    ''' It writes fields directly, so DirtyFields and AssignmentParams are not touched and the
    ''' IsAffected guard is not applied. The reader must already be positioned on a row.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' Every column lookup sits in one Try, so the first failing column stops the mapping.
        ' Fields set before that point keep their new values.
        Try
            ' A NULL column is skipped, so the field keeps whatever it held before. After a fresh
            ' construction that is the type default: 0, Nothing or False.
            If Not Reader.IsDBNull(Reader.GetOrdinal("DocumentId")) Then
                ' GetValue returns an Object that is converted to the field type on assignment. An
                ' Integer column maps directly, while an incompatible value raises a conversion
                ' exception caught below.
                m_DocumentId = Reader.GetValue(Reader.GetOrdinal("DocumentId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage1")) Then
                ' String columns are assigned from the Object value. A non-null column gives its
                ' text, and an empty string stays empty rather than becoming Nothing.
                m_HeaderMessage1 = Reader.GetValue(Reader.GetOrdinal("HeaderMessage1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage2")) Then
                m_HeaderMessage2 = Reader.GetValue(Reader.GetOrdinal("HeaderMessage2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessage3")) Then
                m_HeaderMessage3 = Reader.GetValue(Reader.GetOrdinal("HeaderMessage3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage1")) Then
                m_FooterMessage1 = Reader.GetValue(Reader.GetOrdinal("FooterMessage1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage2")) Then
                m_FooterMessage2 = Reader.GetValue(Reader.GetOrdinal("FooterMessage2"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessage3")) Then
                m_FooterMessage3 = Reader.GetValue(Reader.GetOrdinal("FooterMessage3"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessage1")) Then
                m_DetailMessage1 = Reader.GetValue(Reader.GetOrdinal("DetailMessage1"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderStyle")) Then
                m_HeaderStyle = Reader.GetValue(Reader.GetOrdinal("HeaderStyle"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterStyle")) Then
                m_FooterStyle = Reader.GetValue(Reader.GetOrdinal("FooterStyle"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailStyle")) Then
                m_DetailStyle = Reader.GetValue(Reader.GetOrdinal("DetailStyle"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderAlign")) Then
                ' Narrowing to Byte: a stored 3 becomes 3, but a stored 300 raises
                ' OverflowException. The general handler below closes the reader and rethrows it.
                m_HeaderAlign = Reader.GetValue(Reader.GetOrdinal("HeaderAlign"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterAlign")) Then
                m_FooterAlign = Reader.GetValue(Reader.GetOrdinal("FooterAlign"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailAlign")) Then
                m_DetailAlign = Reader.GetValue(Reader.GetOrdinal("DetailAlign"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderSectionRepeat")) Then
                ' The Boolean repeat columns are converted from the reader value. A NULL value
                ' leaves the flag at its prior value, which is False after construction.
                m_HeaderSectionRepeat = Reader.GetValue(Reader.GetOrdinal("HeaderSectionRepeat"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessageRepeat")) Then
                m_HeaderMessageRepeat = Reader.GetValue(Reader.GetOrdinal("HeaderMessageRepeat"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessageRepeat")) Then
                m_DetailMessageRepeat = Reader.GetValue(Reader.GetOrdinal("DetailMessageRepeat"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderMessageCpi")) Then
                m_HeaderMessageCpi = Reader.GetValue(Reader.GetOrdinal("HeaderMessageCpi"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DetailMessageCpi")) Then
                m_DetailMessageCpi = Reader.GetValue(Reader.GetOrdinal("DetailMessageCpi"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FooterMessageCpi")) Then
                m_FooterMessageCpi = Reader.GetValue(Reader.GetOrdinal("FooterMessageCpi"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintOrgName")) Then
                ' PrintOrgName is read as a byte, so a numeric code such as 1 is kept as 1 rather
                ' than being reduced to True or False.
                m_PrintOrgName = Reader.GetValue(Reader.GetOrdinal("PrintOrgName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameRepeat")) Then
                m_OrgNameRepeat = Reader.GetValue(Reader.GetOrdinal("OrgNameRepeat"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameStyle")) Then
                m_OrgNameStyle = Reader.GetValue(Reader.GetOrdinal("OrgNameStyle"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameAlign")) Then
                m_OrgNameAlign = Reader.GetValue(Reader.GetOrdinal("OrgNameAlign"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgNameCpi")) Then
                m_OrgNameCpi = Reader.GetValue(Reader.GetOrdinal("OrgNameCpi"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressStyle")) Then
                ' The organisation-address values are converted to String whatever the column's
                ' stored type, so a numeric column is carried as its text form.
                m_OrgAddressStyle = Reader.GetValue(Reader.GetOrdinal("OrgAddressStyle"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressAlign")) Then
                m_OrgAddressAlign = Reader.GetValue(Reader.GetOrdinal("OrgAddressAlign"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrgAddressCpi")) Then
                m_OrgAddressCpi = Reader.GetValue(Reader.GetOrdinal("OrgAddressCpi"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessage")) Then
                m_CopyMessage = Reader.GetValue(Reader.GetOrdinal("CopyMessage"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageAlign")) Then
                m_CopyMessageAlign = Reader.GetValue(Reader.GetOrdinal("CopyMessageAlign"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageStyle")) Then
                m_CopyMessageStyle = Reader.GetValue(Reader.GetOrdinal("CopyMessageStyle"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyMessageCpi")) Then
                m_CopyMessageCpi = Reader.GetValue(Reader.GetOrdinal("CopyMessageCpi"))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' GetOrdinal raises IndexOutOfRangeException for a column name the reader lacks. The
            ' reader is closed first, so the caller does not have to close it after the failure.
            Reader.Close()
            ' The exception message is placed into the text as the field name. Table supplies the
            ' table name, giving for example "The Field X does not exist in table
            ' WPrintSettingMessage".
            Throw New ApplicationException("The Field " + ex.Message + " does not exist in table " + Table)
        Catch ex As Exception
            ' Any other failure, such as a conversion overflow, also closes the reader before the
            ' exception reaches the caller.
            Reader.Close()
            ' The caught exception is rethrown as the same object, so callers see its original
            ' type and message rather than an ApplicationException.
            Throw ex
        End Try
    End Sub
End Class
