' Gives one row of the ReportPrintInfoCustomized table a typed, serializable in-memory form, on
' top of the inherited GenericWrapper members. Each public property guards both its getter and its
' setter with the inherited IsAffected flag. Each setter is also refused when an entry for that
' column already exists in ExpressionParams; otherwise it stores the value, records the column
' name in DirtyFields and puts the value in AssignmentParams under "@param_" plus the column name.
' Derived classes call SetFieldValuesToFieldMembers with a reader positioned on a row, and it
' copies every non-null column straight into the backing fields. The constructors fix the table
' name right after the base constructor runs.
Imports System.Data
Imports System.Data.SqlClient

'This class is the base for the business class ReportPrintInfoCustomized.
<Serializable()> _
Public MustInherit Class GenericReportPrintInfoCustomized
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields, one per column of the same name; the reader loads them directly, so a load
    ''' never touches DirtyFields or AssignmentParams. Value-type fields start at 0 or False and
    ''' string fields at Nothing until a non-null column or a setter fills them.
    ''' </summary>
    Private m_ReportId As Int32
    Private m_PrintId As Int32
    Private m_PrintName As String
    Private m_ReportHeaderName As String
    Private m_PrintColumnName As String
    Private m_ColumnDataType As String
    ''' <summary>
    ''' ColumnLength and Spaces are held as String, not as numbers, so the reader needs the database
    ''' columns to convert to String and callers must parse them themselves.
    ''' </summary>
    Private m_ColumnLength As String
    Private m_Spaces As String
    ''' <summary>
    ''' CPI and Printer are Int32, so the reader converts their column values with CType; a value
    ''' outside the Int32 range raises OverflowException during the load.
    ''' </summary>
    Private m_CPI As Int32
    Private m_Printer As Int32
    ''' <summary>
    ''' Booleans loaded from the reader go through CType, so a numeric column turns any nonzero
    ''' value into True and 0 into False.
    ''' </summary>
    Private m_SetAsDefault As Boolean
    Private m_FormatCode As String
    Private m_FormatMasters As String
    Private m_SetasSpecificDefault As Boolean
    Private m_HeaderControls As String
    Private m_HeaderProperties As String
    Private m_HeaderValues As String
    Private m_HeaderLines As Int32
    Private m_ColumnBreakRatio As Int32
    Private m_ShowAsHeader As String
    Private m_LetterControls As String
    Private m_LetterProperties As String
    Private m_LetterrValues As String
    Private m_LetterLines As Int32
    Private m_LetterFormat As Boolean
    Private m_DefaultPrintSettings As Int32
    Private m_CopyBreakRatio As Int32
    Private m_AlternativeLine As Boolean
    Private m_PrintLastTotal As String
    Private m_GroupedColumn As String
    Private m_GroupMerge As String
    ''' <summary>
    ''' These two are Byte, so they hold only 0 to 255; the reader's CType raises OverflowException
    ''' for a column value such as 300, and a negative value fails the same way.
    ''' </summary>
    Private m_BeforeLineBreak4showasHdr As Byte
    Private m_AfterlineBreak4Showashdr As Byte
    Private m_PageBreakInfo As Boolean

    ''' <summary>
    ''' Every property below repeats this pattern, so a change to the guard or the bookkeeping must
    ''' be made in all of them to keep them consistent.
    ''' </summary>
    Public Property ReportId() As Int32
        Get
            ' Reads are blocked whenever the inherited IsAffected flag is True, so a caller must
            ' check that flag first or catch NoCurrentReportPrintInfoCustomizedException.
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_ReportId
        End Get
        Set(ByVal Value As Int32)
            ' The guard runs before any assignment, so a refused set leaves the field, DirtyFields
            ' and AssignmentParams exactly as they were.
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            ' A column that already has an ExpressionParams entry under "@param_ReportId" can't
            ' also take a plain value; the setter throws ExpressionFoundException naming the
            ' property instead of storing it.
            If ExpressionParams.ContainsKey("@param_ReportId") Then Throw New ExpressionFoundException("ReportId")
            m_ReportId = Value
            ' DirtyFields is keyed by the column name and the value stored is the same name, so
            ' setting ReportId twice leaves one entry, not two. Setting a value equal to the
            ' current one still marks the column.
            DirtyFields("ReportId") = "ReportId"
            ' The key is "@param_" plus the column name, and the value is boxed as Int32. For
            ' example, setting ReportId to 7 leaves AssignmentParams("@param_ReportId") = 7, and a
            ' later set to 9 overwrites it.
            AssignmentParams("@param_ReportId") = Value
        End Set
    End Property

    Public Property PrintId() As Int32
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_PrintId
        End Get
        Set(ByVal Value As Int32)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_PrintId") Then Throw New ExpressionFoundException("PrintId")
            m_PrintId = Value
            DirtyFields("PrintId") = "PrintId"
            AssignmentParams("@param_PrintId") = Value
        End Set
    End Property

    Public Property PrintName() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_PrintName
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_PrintName") Then Throw New ExpressionFoundException("PrintName")
            m_PrintName = Value
            DirtyFields("PrintName") = "PrintName"
            AssignmentParams("@param_PrintName") = Value
        End Set
    End Property

    Public Property ReportHeaderName() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_ReportHeaderName
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_ReportHeaderName") Then Throw New ExpressionFoundException("ReportHeaderName")
            m_ReportHeaderName = Value
            DirtyFields("ReportHeaderName") = "ReportHeaderName"
            AssignmentParams("@param_ReportHeaderName") = Value
        End Set
    End Property

    Public Property PrintColumnName() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_PrintColumnName
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_PrintColumnName") Then Throw New ExpressionFoundException("PrintColumnName")
            m_PrintColumnName = Value
            DirtyFields("PrintColumnName") = "PrintColumnName"
            AssignmentParams("@param_PrintColumnName") = Value
        End Set
    End Property

    Public Property ColumnDataType() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_ColumnDataType
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_ColumnDataType") Then Throw New ExpressionFoundException("ColumnDataType")
            m_ColumnDataType = Value
            DirtyFields("ColumnDataType") = "ColumnDataType"
            AssignmentParams("@param_ColumnDataType") = Value
        End Set
    End Property

    Public Property ColumnLength() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_ColumnLength
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_ColumnLength") Then Throw New ExpressionFoundException("ColumnLength")
            m_ColumnLength = Value
            DirtyFields("ColumnLength") = "ColumnLength"
            AssignmentParams("@param_ColumnLength") = Value
        End Set
    End Property

    Public Property Spaces() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_Spaces
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_Spaces") Then Throw New ExpressionFoundException("Spaces")
            m_Spaces = Value
            DirtyFields("Spaces") = "Spaces"
            AssignmentParams("@param_Spaces") = Value
        End Set
    End Property

    ''' <summary>
    ''' Any Int32 is accepted, including 0 and negatives; no range is enforced here.
    ''' </summary>
    Public Property CPI() As Int32
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_CPI
        End Get
        Set(ByVal Value As Int32)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_CPI") Then Throw New ExpressionFoundException("CPI")
            m_CPI = Value
            DirtyFields("CPI") = "CPI"
            AssignmentParams("@param_CPI") = Value
        End Set
    End Property

    Public Property Printer() As Int32
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_Printer
        End Get
        Set(ByVal Value As Int32)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_Printer") Then Throw New ExpressionFoundException("Printer")
            m_Printer = Value
            DirtyFields("Printer") = "Printer"
            AssignmentParams("@param_Printer") = Value
        End Set
    End Property

    ''' <summary>
    ''' A Boolean setter records True or False in AssignmentParams just as the numeric setters do,
    ''' so assigning False still marks SetAsDefault in DirtyFields.
    ''' </summary>
    Public Property SetAsDefault() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_SetAsDefault
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_SetAsDefault") Then Throw New ExpressionFoundException("SetAsDefault")
            m_SetAsDefault = Value
            DirtyFields("SetAsDefault") = "SetAsDefault"
            AssignmentParams("@param_SetAsDefault") = Value
        End Set
    End Property

    Public Property FormatCode() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_FormatCode
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_FormatCode") Then Throw New ExpressionFoundException("FormatCode")
            m_FormatCode = Value
            DirtyFields("FormatCode") = "FormatCode"
            AssignmentParams("@param_FormatCode") = Value
        End Set
    End Property

    Public Property FormatMasters() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_FormatMasters
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_FormatMasters") Then Throw New ExpressionFoundException("FormatMasters")
            m_FormatMasters = Value
            DirtyFields("FormatMasters") = "FormatMasters"
            AssignmentParams("@param_FormatMasters") = Value
        End Set
    End Property

    Public Property SetasSpecificDefault() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_SetasSpecificDefault
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_SetasSpecificDefault") Then Throw New ExpressionFoundException("SetasSpecificDefault")
            m_SetasSpecificDefault = Value
            DirtyFields("SetasSpecificDefault") = "SetasSpecificDefault"
            AssignmentParams("@param_SetasSpecificDefault") = Value
        End Set
    End Property

    Public Property HeaderControls() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_HeaderControls
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_HeaderControls") Then Throw New ExpressionFoundException("HeaderControls")
            m_HeaderControls = Value
            DirtyFields("HeaderControls") = "HeaderControls"
            AssignmentParams("@param_HeaderControls") = Value
        End Set
    End Property

    Public Property HeaderProperties() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_HeaderProperties
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_HeaderProperties") Then Throw New ExpressionFoundException("HeaderProperties")
            m_HeaderProperties = Value
            DirtyFields("HeaderProperties") = "HeaderProperties"
            AssignmentParams("@param_HeaderProperties") = Value
        End Set
    End Property

    Public Property HeaderValues() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_HeaderValues
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_HeaderValues") Then Throw New ExpressionFoundException("HeaderValues")
            m_HeaderValues = Value
            DirtyFields("HeaderValues") = "HeaderValues"
            AssignmentParams("@param_HeaderValues") = Value
        End Set
    End Property

    ''' <summary>
    ''' HeaderLines is an Int32 field independent of the header string properties above; no check
    ''' ties the line count to their contents.
    ''' </summary>
    Public Property HeaderLines() As Int32
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_HeaderLines
        End Get
        Set(ByVal Value As Int32)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_HeaderLines") Then Throw New ExpressionFoundException("HeaderLines")
            m_HeaderLines = Value
            DirtyFields("HeaderLines") = "HeaderLines"
            AssignmentParams("@param_HeaderLines") = Value
        End Set
    End Property

    Public Property ColumnBreakRatio() As Int32
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_ColumnBreakRatio
        End Get
        Set(ByVal Value As Int32)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_ColumnBreakRatio") Then Throw New ExpressionFoundException("ColumnBreakRatio")
            m_ColumnBreakRatio = Value
            DirtyFields("ColumnBreakRatio") = "ColumnBreakRatio"
            AssignmentParams("@param_ColumnBreakRatio") = Value
        End Set
    End Property

    Public Property ShowAsHeader() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_ShowAsHeader
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_ShowAsHeader") Then Throw New ExpressionFoundException("ShowAsHeader")
            m_ShowAsHeader = Value
            DirtyFields("ShowAsHeader") = "ShowAsHeader"
            AssignmentParams("@param_ShowAsHeader") = Value
        End Set
    End Property

    Public Property LetterControls() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_LetterControls
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_LetterControls") Then Throw New ExpressionFoundException("LetterControls")
            m_LetterControls = Value
            DirtyFields("LetterControls") = "LetterControls"
            AssignmentParams("@param_LetterControls") = Value
        End Set
    End Property

    Public Property LetterProperties() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_LetterProperties
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_LetterProperties") Then Throw New ExpressionFoundException("LetterProperties")
            m_LetterProperties = Value
            DirtyFields("LetterProperties") = "LetterProperties"
            AssignmentParams("@param_LetterProperties") = Value
        End Set
    End Property

    ''' <summary>
    ''' The odd spelling carries through to the ExpressionFoundException argument, so the message
    ''' names "LetterrValues".
    ''' </summary>
    Public Property LetterrValues() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_LetterrValues
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_LetterrValues") Then Throw New ExpressionFoundException("LetterrValues")
            m_LetterrValues = Value
            DirtyFields("LetterrValues") = "LetterrValues"
            AssignmentParams("@param_LetterrValues") = Value
        End Set
    End Property

    ''' <summary>
    ''' LetterLines and LetterFormat follow the same pattern; the setter keeps no link between the
    ''' line count and the letter strings.
    ''' </summary>
    Public Property LetterLines() As Int32
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_LetterLines
        End Get
        Set(ByVal Value As Int32)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_LetterLines") Then Throw New ExpressionFoundException("LetterLines")
            m_LetterLines = Value
            DirtyFields("LetterLines") = "LetterLines"
            AssignmentParams("@param_LetterLines") = Value
        End Set
    End Property

    Public Property LetterFormat() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_LetterFormat
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_LetterFormat") Then Throw New ExpressionFoundException("LetterFormat")
            m_LetterFormat = Value
            DirtyFields("LetterFormat") = "LetterFormat"
            AssignmentParams("@param_LetterFormat") = Value
        End Set
    End Property

    Public Property DefaultPrintSettings() As Int32
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_DefaultPrintSettings
        End Get
        Set(ByVal Value As Int32)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_DefaultPrintSettings") Then Throw New ExpressionFoundException("DefaultPrintSettings")
            m_DefaultPrintSettings = Value
            DirtyFields("DefaultPrintSettings") = "DefaultPrintSettings"
            AssignmentParams("@param_DefaultPrintSettings") = Value
        End Set
    End Property

    Public Property CopyBreakRatio() As Int32
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_CopyBreakRatio
        End Get
        Set(ByVal Value As Int32)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_CopyBreakRatio") Then Throw New ExpressionFoundException("CopyBreakRatio")
            m_CopyBreakRatio = Value
            DirtyFields("CopyBreakRatio") = "CopyBreakRatio"
            AssignmentParams("@param_CopyBreakRatio") = Value
        End Set
    End Property

    Public Property AlternativeLine() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_AlternativeLine
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_AlternativeLine") Then Throw New ExpressionFoundException("AlternativeLine")
            m_AlternativeLine = Value
            DirtyFields("AlternativeLine") = "AlternativeLine"
            AssignmentParams("@param_AlternativeLine") = Value
        End Set
    End Property

    Public Property PrintLastTotal() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_PrintLastTotal
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_PrintLastTotal") Then Throw New ExpressionFoundException("PrintLastTotal")
            m_PrintLastTotal = Value
            DirtyFields("PrintLastTotal") = "PrintLastTotal"
            AssignmentParams("@param_PrintLastTotal") = Value
        End Set
    End Property

    Public Property GroupedColumn() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_GroupedColumn
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_GroupedColumn") Then Throw New ExpressionFoundException("GroupedColumn")
            m_GroupedColumn = Value
            DirtyFields("GroupedColumn") = "GroupedColumn"
            AssignmentParams("@param_GroupedColumn") = Value
        End Set
    End Property

    Public Property GroupMerge() As String
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_GroupMerge
        End Get
        Set(ByVal Value As String)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_GroupMerge") Then Throw New ExpressionFoundException("GroupMerge")
            m_GroupMerge = Value
            DirtyFields("GroupMerge") = "GroupMerge"
            AssignmentParams("@param_GroupMerge") = Value
        End Set
    End Property

    ''' <summary>
    ''' Because the property type is Byte, a caller passing a larger Int32 must convert it first,
    ''' and VB conversion to Byte overflows above 255 before this setter ever runs.
    ''' </summary>
    Public Property BeforeLineBreak4showasHdr() As Byte
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_BeforeLineBreak4showasHdr
        End Get
        Set(ByVal Value As Byte)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_BeforeLineBreak4showasHdr") Then Throw New ExpressionFoundException("BeforeLineBreak4showasHdr")
            m_BeforeLineBreak4showasHdr = Value
            DirtyFields("BeforeLineBreak4showasHdr") = "BeforeLineBreak4showasHdr"
            AssignmentParams("@param_BeforeLineBreak4showasHdr") = Value
        End Set
    End Property

    ''' <summary>
    ''' Note the capitalisation "AfterlineBreak4Showashdr"; the key, DirtyFields entry and column
    ''' name all use exactly this form.
    ''' </summary>
    Public Property AfterlineBreak4Showashdr() As Byte
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_AfterlineBreak4Showashdr
        End Get
        Set(ByVal Value As Byte)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_AfterlineBreak4Showashdr") Then Throw New ExpressionFoundException("AfterlineBreak4Showashdr")
            m_AfterlineBreak4Showashdr = Value
            DirtyFields("AfterlineBreak4Showashdr") = "AfterlineBreak4Showashdr"
            AssignmentParams("@param_AfterlineBreak4Showashdr") = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the last property; it follows the same pattern as the others.
    ''' </summary>
    Public Property PageBreakInfo() As Boolean
        Get
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            Return m_PageBreakInfo
        End Get
        Set(ByVal Value As Boolean)
            If IsAffected Then Throw New NoCurrentReportPrintInfoCustomizedException
            If ExpressionParams.ContainsKey("@param_PageBreakInfo") Then Throw New ExpressionFoundException("PageBreakInfo")
            m_PageBreakInfo = Value
            DirtyFields("PageBreakInfo") = "PageBreakInfo"
            AssignmentParams("@param_PageBreakInfo") = Value
        End Set
    End Property


    ''' <summary>
    ''' Builds an instance for the given connection and optional transaction. Transaction defaults
    ''' to Nothing, and both are passed to the base unchanged.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' The table name is assigned after the base constructor returns, so every instance ends up
        ' bound to "ReportPrintInfoCustomized" whichever constructor is used.
        MyBase.Table = "ReportPrintInfoCustomized"
    End Sub

    ''' <summary>
    ''' This overload also takes a condition string and a lock flag and hands all four values to the
    ''' matching base constructor. IsLockRequired defaults to False.
    ''' </summary>
    Protected Sub New( _
                ByVal Condition As String, _
                ByVal Connection As IDbConnection, _
                Optional ByVal Transaction As IDbTransaction = Nothing, _
                Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is passed through as given; this class neither builds nor checks it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' As in the other constructor, the table name is set only after base construction, so both
        ' overloads leave Table with the same value.
        MyBase.Table = "ReportPrintInfoCustomized"
    End Sub

    ''' <summary>
    ''' Overridable, so a derived class can extend the load; an override that skips MyBase leaves
    ''' these fields unset. The reader must already be on a row and must expose every column named
    ''' below; GetOrdinal fails on a missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Each column is looked up by name twice, once for the null test and once for the
            ' value. A NULL column leaves the field at whatever it held before, so reloading an
            ' object with a NULL keeps the old value and does not clear it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                ' CType on the boxed value converts with VB rules, so a compatible numeric or
                ' numeric-text column also loads; text such as "12" becomes 12, while non-numeric
                ' text throws InvalidCastException.
                m_ReportId = CType(Reader.GetValue(Reader.GetOrdinal("ReportId")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintId")) Then
                m_PrintId = CType(Reader.GetValue(Reader.GetOrdinal("PrintId")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintName")) Then
                ' Strings are cast as read, so a NULL column keeps Nothing on a fresh object
                ' rather than becoming an empty string.
                m_PrintName = CType(Reader.GetValue(Reader.GetOrdinal("PrintName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportHeaderName")) Then
                m_ReportHeaderName = CType(Reader.GetValue(Reader.GetOrdinal("ReportHeaderName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintColumnName")) Then
                m_PrintColumnName = CType(Reader.GetValue(Reader.GetOrdinal("PrintColumnName")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnDataType")) Then
                m_ColumnDataType = CType(Reader.GetValue(Reader.GetOrdinal("ColumnDataType")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnLength")) Then
                m_ColumnLength = CType(Reader.GetValue(Reader.GetOrdinal("ColumnLength")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Spaces")) Then
                m_Spaces = CType(Reader.GetValue(Reader.GetOrdinal("Spaces")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CPI")) Then
                ' The assignment goes to the field, not the property, so IsAffected and
                ' ExpressionParams aren't consulted while loading.
                m_CPI = CType(Reader.GetValue(Reader.GetOrdinal("CPI")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("Printer")) Then
                m_Printer = CType(Reader.GetValue(Reader.GetOrdinal("Printer")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SetAsDefault")) Then
                ' For a bit column the provider returns a Boolean and the cast is direct; an
                ' integer column of 2 would also load as True.
                m_SetAsDefault = CType(Reader.GetValue(Reader.GetOrdinal("SetAsDefault")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FormatCode")) Then
                m_FormatCode = CType(Reader.GetValue(Reader.GetOrdinal("FormatCode")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("FormatMasters")) Then
                m_FormatMasters = CType(Reader.GetValue(Reader.GetOrdinal("FormatMasters")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("SetasSpecificDefault")) Then
                m_SetasSpecificDefault = CType(Reader.GetValue(Reader.GetOrdinal("SetasSpecificDefault")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderControls")) Then
                m_HeaderControls = CType(Reader.GetValue(Reader.GetOrdinal("HeaderControls")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderProperties")) Then
                m_HeaderProperties = CType(Reader.GetValue(Reader.GetOrdinal("HeaderProperties")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderValues")) Then
                m_HeaderValues = CType(Reader.GetValue(Reader.GetOrdinal("HeaderValues")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderLines")) Then
                m_HeaderLines = CType(Reader.GetValue(Reader.GetOrdinal("HeaderLines")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnBreakRatio")) Then
                m_ColumnBreakRatio = CType(Reader.GetValue(Reader.GetOrdinal("ColumnBreakRatio")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("ShowAsHeader")) Then
                m_ShowAsHeader = CType(Reader.GetValue(Reader.GetOrdinal("ShowAsHeader")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterControls")) Then
                m_LetterControls = CType(Reader.GetValue(Reader.GetOrdinal("LetterControls")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterProperties")) Then
                m_LetterProperties = CType(Reader.GetValue(Reader.GetOrdinal("LetterProperties")), String)
            End If

            ' The column name must be spelled "LetterrValues" in the result set, matching the
            ' field.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterrValues")) Then
                m_LetterrValues = CType(Reader.GetValue(Reader.GetOrdinal("LetterrValues")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterLines")) Then
                m_LetterLines = CType(Reader.GetValue(Reader.GetOrdinal("LetterLines")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterFormat")) Then
                m_LetterFormat = CType(Reader.GetValue(Reader.GetOrdinal("LetterFormat")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultPrintSettings")) Then
                m_DefaultPrintSettings = CType(Reader.GetValue(Reader.GetOrdinal("DefaultPrintSettings")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyBreakRatio")) Then
                m_CopyBreakRatio = CType(Reader.GetValue(Reader.GetOrdinal("CopyBreakRatio")), Int32)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternativeLine")) Then
                m_AlternativeLine = CType(Reader.GetValue(Reader.GetOrdinal("AlternativeLine")), Boolean)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintLastTotal")) Then
                m_PrintLastTotal = CType(Reader.GetValue(Reader.GetOrdinal("PrintLastTotal")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupedColumn")) Then
                m_GroupedColumn = CType(Reader.GetValue(Reader.GetOrdinal("GroupedColumn")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupMerge")) Then
                m_GroupMerge = CType(Reader.GetValue(Reader.GetOrdinal("GroupMerge")), String)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("BeforeLineBreak4showasHdr")) Then
                ' A tinyint column arrives as Byte and casts directly; a wider integer column with
                ' a value of 256 or more throws OverflowException here.
                m_BeforeLineBreak4showasHdr = CType(Reader.GetValue(Reader.GetOrdinal("BeforeLineBreak4showasHdr")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("AfterlineBreak4Showashdr")) Then
                m_AfterlineBreak4Showashdr = CType(Reader.GetValue(Reader.GetOrdinal("AfterlineBreak4Showashdr")), Byte)
            End If

            If Not Reader.IsDBNull(Reader.GetOrdinal("PageBreakInfo")) Then
                ' This is the last column read; any column added to the table needs its own block
                ' here, plus a field and a property.
                m_PageBreakInfo = CType(Reader.GetValue(Reader.GetOrdinal("PageBreakInfo")), Boolean)
            End If

        Catch ex As Exception
            ' Any failure, such as a missing column or a bad conversion, reaches the caller.
            ' Fields assigned before the failing column keep their new values, so the object can
            ' be left partly loaded.
            Throw ex
        End Try
    End Sub
End Class
