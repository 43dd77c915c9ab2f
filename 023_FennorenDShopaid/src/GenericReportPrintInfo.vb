' Holds one row of the ReportPrintInfo table as typed private members and exposes each column as a
' guarded property, built on state inherited from GenericWrapper. A row is loaded by
' SetFieldValuesToFieldMembers, which copies every non-null reader column straight into the
' members without touching the change tracking. Changes made through the property setters are
' recorded in two inherited collections: the bare column name in DirtyFields and the new value in
' AssignmentParams under an "@param_" key. Every getter and setter first checks the inherited
' IsAffected flag and throws NoCurrentReportPrintInfoException when it is set. A setter also
' refuses a value when ExpressionParams already holds the same key. Concrete subclasses choose one
' of the two protected constructors, and both bind the wrapper to the ReportPrintInfo table.
Imports System
Imports System.Data
Imports Fennoren

' This object represents the properties and methods of a ReportPrintInfo.
<Serializable()> _
Public MustInherit Class GenericReportPrintInfo
    Inherits GenericWrapper

    ''' <summary>
    ''' There is one backing member per ReportPrintInfo column. Each member starts at its type
    ''' default (0, Nothing or False) until a non-null column is loaded or a setter runs. Because
    ''' the class is Serializable, every member is a primitive or String so the whole object can be
    ''' serialized.
    ''' </summary>
    Private m_ReportId As Integer
    Private m_PrintId As Integer
    Private m_PrintName As String
    Private m_ReportHeaderName As String
    Private m_PrintColumnName As String
    Private m_ColumnDataType As String
    ''' <summary>
    ''' Kept as String even though the name suggests a length; nothing in this class parses or
    ''' validates its contents.
    ''' </summary>
    Private m_ColumnLength As String
    ''' <summary>
    ''' Also kept as text; it is stored and passed on exactly as given, with no trimming or numeric
    ''' check here.
    ''' </summary>
    Private m_Spaces As String
    Private m_CPI As Integer
    Private m_Printer As Integer
    Private m_SetAsDefault As Boolean
    Private m_FormatCode As String
    Private m_FormatMasters As String
    Private m_SetasSpecificDefault As Boolean
    Private m_HeaderControls As String
    Private m_HeaderProperties As String
    Private m_HeaderValues As String
    Private m_HeaderLines As Integer
    Private m_ColumnBreakRatio As Integer
    Private m_ShowAsHeader As String
    Private m_LetterControls As String
    Private m_LetterProperties As String
    Private m_LetterrValues As String
    Private m_LetterLines As Integer
    Private m_LetterFormat As Boolean
    Private m_DefaultPrintSettings As Integer
    Private m_CopyBreakRatio As Integer
    Private m_AlternativeLine As Boolean
    Private m_PrintLastTotal As String
    Private m_GroupedColumn As String
    Private m_GroupMerge As String
    ''' <summary>
    ''' A Byte field, so its range is 0 to 255; a database value outside that range makes the load
    ''' conversion throw instead of wrapping around.
    ''' </summary>
    Private m_BeforeLineBreak4showasHdr As Byte
    Private m_AfterlineBreak4Showashdr As Byte
    Private m_PageBreakInfo As Boolean
    Private m_PrintasPlainText As Boolean

#Region "Properties"

    ''' <summary>
    ''' Integer column that shows the access pattern shared by every property in this class. Reading
    ''' or writing is allowed only while IsAffected is False. A write first checks for an expression
    ''' under the same parameter key and only then changes any state.
    ''' </summary>
    Public Property ReportId() As Integer
        Get
            ' The getter throws rather than handing back the member, so a caller never reads a
            ' value left over from a row that IsAffected marks as no longer current.
            If Not IsAffected Then
                Return m_ReportId
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The setter uses the same IsAffected guard as the getter, so a write is refused in
            ' exactly the cases where a read would be refused.
            If Not IsAffected Then
                ' This check runs before the member is assigned. A value rejected because of an
                ' existing expression therefore leaves the member, DirtyFields and
                ' AssignmentParams unchanged.
                If ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                End If
                ' The member is updated before the two tracking entries, so the getter returns the
                ' new value as soon as the setter returns.
                m_ReportId = Value
                ' The entry is keyed by the plain column name, and its value is that same name.
                ' Setting ReportId twice targets the same "ReportId" key again instead of adding a
                ' second name.
                DirtyFields("ReportId") = "ReportId"
                ' The parameter key is the column name with the "@param_" prefix, which matches
                ' the key tested in ExpressionParams above. For example, setting 42 stores 42
                ' under "@param_ReportId".
                AssignmentParams("@param_ReportId") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property PrintId() As Integer
        Get
            If Not IsAffected Then
                Return m_PrintId
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintId") Then
                    Throw New ExpressionFoundException("PrintId")
                End If
                m_PrintId = Value
                DirtyFields("PrintId") = "PrintId"
                AssignmentParams("@param_PrintId") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property PrintName() As String
        Get
            If Not IsAffected Then
                Return m_PrintName
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintName") Then
                    Throw New ExpressionFoundException("PrintName")
                End If
                m_PrintName = Value
                DirtyFields("PrintName") = "PrintName"
                AssignmentParams("@param_PrintName") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column read and written as-is. A NULL in the loaded row leaves the member at Nothing
    ''' on a fresh instance, and the getter returns that Nothing without substituting an empty
    ''' string.
    ''' </summary>
    Public Property ReportHeaderName() As String
        Get
            If Not IsAffected Then
                Return m_ReportHeaderName
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReportHeaderName") Then
                    Throw New ExpressionFoundException("ReportHeaderName")
                End If
                m_ReportHeaderName = Value
                DirtyFields("ReportHeaderName") = "ReportHeaderName"
                AssignmentParams("@param_ReportHeaderName") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property PrintColumnName() As String
        Get
            If Not IsAffected Then
                Return m_PrintColumnName
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintColumnName") Then
                    Throw New ExpressionFoundException("PrintColumnName")
                End If
                m_PrintColumnName = Value
                DirtyFields("PrintColumnName") = "PrintColumnName"
                AssignmentParams("@param_PrintColumnName") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Free-text column; no value list is enforced here, so any string, including Nothing, is
    ''' stored and tracked when set.
    ''' </summary>
    Public Property ColumnDataType() As String
        Get
            If Not IsAffected Then
                Return m_ColumnDataType
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ColumnDataType") Then
                    Throw New ExpressionFoundException("ColumnDataType")
                End If
                m_ColumnDataType = Value
                DirtyFields("ColumnDataType") = "ColumnDataType"
                AssignmentParams("@param_ColumnDataType") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property ColumnLength() As String
        Get
            If Not IsAffected Then
                Return m_ColumnLength
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ColumnLength") Then
                    Throw New ExpressionFoundException("ColumnLength")
                End If
                m_ColumnLength = Value
                DirtyFields("ColumnLength") = "ColumnLength"
                AssignmentParams("@param_ColumnLength") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String property guarded and tracked like the others. Whatever text is set is recorded
    ''' verbatim in AssignmentParams with no length or content check.
    ''' </summary>
    Public Property Spaces() As String
        Get
            If Not IsAffected Then
                Return m_Spaces
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Spaces") Then
                    Throw New ExpressionFoundException("Spaces")
                End If
                m_Spaces = Value
                DirtyFields("Spaces") = "Spaces"
                AssignmentParams("@param_Spaces") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property CPI() As Integer
        Get
            If Not IsAffected Then
                Return m_CPI
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CPI") Then
                    Throw New ExpressionFoundException("CPI")
                End If
                m_CPI = Value
                DirtyFields("CPI") = "CPI"
                AssignmentParams("@param_CPI") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column with the standard guard. Loading a NULL keeps the previous member value,
    ''' which on a fresh instance is 0.
    ''' </summary>
    Public Property Printer() As Integer
        Get
            If Not IsAffected Then
                Return m_Printer
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Printer") Then
                    Throw New ExpressionFoundException("Printer")
                End If
                m_Printer = Value
                DirtyFields("Printer") = "Printer"
                AssignmentParams("@param_Printer") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column. When the database column is NULL it reads as False on a fresh instance,
    ''' because the loader skips NULLs and False is the Boolean default.
    ''' </summary>
    Public Property SetAsDefault() As Boolean
        Get
            If Not IsAffected Then
                Return m_SetAsDefault
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SetAsDefault") Then
                    Throw New ExpressionFoundException("SetAsDefault")
                End If
                m_SetAsDefault = Value
                DirtyFields("SetAsDefault") = "SetAsDefault"
                AssignmentParams("@param_SetAsDefault") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property FormatCode() As String
        Get
            If Not IsAffected Then
                Return m_FormatCode
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FormatCode") Then
                    Throw New ExpressionFoundException("FormatCode")
                End If
                m_FormatCode = Value
                DirtyFields("FormatCode") = "FormatCode"
                AssignmentParams("@param_FormatCode") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property FormatMasters() As String
        Get
            If Not IsAffected Then
                Return m_FormatMasters
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_FormatMasters") Then
                    Throw New ExpressionFoundException("FormatMasters")
                End If
                m_FormatMasters = Value
                DirtyFields("FormatMasters") = "FormatMasters"
                AssignmentParams("@param_FormatMasters") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column that is separate from SetAsDefault. Each has its own member, dirty entry and
    ''' parameter key, and nothing here keeps the two flags consistent with each other.
    ''' </summary>
    Public Property SetasSpecificDefault() As Boolean
        Get
            If Not IsAffected Then
                Return m_SetasSpecificDefault
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SetasSpecificDefault") Then
                    Throw New ExpressionFoundException("SetasSpecificDefault")
                End If
                m_SetasSpecificDefault = Value
                DirtyFields("SetasSpecificDefault") = "SetasSpecificDefault"
                AssignmentParams("@param_SetasSpecificDefault") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' One of three String header columns, along with HeaderProperties and HeaderValues. Each is
    ''' stored and tracked on its own, and no rule in this class ties their contents together.
    ''' </summary>
    Public Property HeaderControls() As String
        Get
            If Not IsAffected Then
                Return m_HeaderControls
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderControls") Then
                    Throw New ExpressionFoundException("HeaderControls")
                End If
                m_HeaderControls = Value
                DirtyFields("HeaderControls") = "HeaderControls"
                AssignmentParams("@param_HeaderControls") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property HeaderProperties() As String
        Get
            If Not IsAffected Then
                Return m_HeaderProperties
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderProperties") Then
                    Throw New ExpressionFoundException("HeaderProperties")
                End If
                m_HeaderProperties = Value
                DirtyFields("HeaderProperties") = "HeaderProperties"
                AssignmentParams("@param_HeaderProperties") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column with the standard guard. A NULL in the loaded row leaves it at Nothing on a
    ''' fresh instance.
    ''' </summary>
    Public Property HeaderValues() As String
        Get
            If Not IsAffected Then
                Return m_HeaderValues
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderValues") Then
                    Throw New ExpressionFoundException("HeaderValues")
                End If
                m_HeaderValues = Value
                DirtyFields("HeaderValues") = "HeaderValues"
                AssignmentParams("@param_HeaderValues") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column. The setter accepts any Integer, with no lower or upper limit.
    ''' </summary>
    Public Property HeaderLines() As Integer
        Get
            If Not IsAffected Then
                Return m_HeaderLines
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_HeaderLines") Then
                    Throw New ExpressionFoundException("HeaderLines")
                End If
                m_HeaderLines = Value
                DirtyFields("HeaderLines") = "HeaderLines"
                AssignmentParams("@param_HeaderLines") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column that stores whole numbers only. No division or ratio arithmetic happens in
    ''' this class; the value is stored and tracked as given.
    ''' </summary>
    Public Property ColumnBreakRatio() As Integer
        Get
            If Not IsAffected Then
                Return m_ColumnBreakRatio
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ColumnBreakRatio") Then
                    Throw New ExpressionFoundException("ColumnBreakRatio")
                End If
                m_ColumnBreakRatio = Value
                DirtyFields("ColumnBreakRatio") = "ColumnBreakRatio"
                AssignmentParams("@param_ColumnBreakRatio") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Held as String rather than Boolean, so the setter records the exact text passed in, for
    ''' example "1" or "Y", without interpreting it.
    ''' </summary>
    Public Property ShowAsHeader() As String
        Get
            If Not IsAffected Then
                Return m_ShowAsHeader
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ShowAsHeader") Then
                    Throw New ExpressionFoundException("ShowAsHeader")
                End If
                m_ShowAsHeader = Value
                DirtyFields("ShowAsHeader") = "ShowAsHeader"
                AssignmentParams("@param_ShowAsHeader") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' One of three String letter columns, together with LetterProperties and LetterrValues. Like
    ''' the header columns, each is tracked separately.
    ''' </summary>
    Public Property LetterControls() As String
        Get
            If Not IsAffected Then
                Return m_LetterControls
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LetterControls") Then
                    Throw New ExpressionFoundException("LetterControls")
                End If
                m_LetterControls = Value
                DirtyFields("LetterControls") = "LetterControls"
                AssignmentParams("@param_LetterControls") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property LetterProperties() As String
        Get
            If Not IsAffected Then
                Return m_LetterProperties
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LetterProperties") Then
                    Throw New ExpressionFoundException("LetterProperties")
                End If
                m_LetterProperties = Value
                DirtyFields("LetterProperties") = "LetterProperties"
                AssignmentParams("@param_LetterProperties") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property LetterrValues() As String
        Get
            If Not IsAffected Then
                Return m_LetterrValues
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LetterrValues") Then
                    Throw New ExpressionFoundException("LetterrValues")
                End If
                m_LetterrValues = Value
                DirtyFields("LetterrValues") = "LetterrValues"
                AssignmentParams("@param_LetterrValues") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column with no range check in the setter. A NULL at load leaves it at 0 on a fresh
    ''' instance.
    ''' </summary>
    Public Property LetterLines() As Integer
        Get
            If Not IsAffected Then
                Return m_LetterLines
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LetterLines") Then
                    Throw New ExpressionFoundException("LetterLines")
                End If
                m_LetterLines = Value
                DirtyFields("LetterLines") = "LetterLines"
                AssignmentParams("@param_LetterLines") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column. On load, any non-null value that converts to Boolean sets it, so an integer
    ''' column value of 0 reads as False and any nonzero value reads as True.
    ''' </summary>
    Public Property LetterFormat() As Boolean
        Get
            If Not IsAffected Then
                Return m_LetterFormat
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_LetterFormat") Then
                    Throw New ExpressionFoundException("LetterFormat")
                End If
                m_LetterFormat = Value
                DirtyFields("LetterFormat") = "LetterFormat"
                AssignmentParams("@param_LetterFormat") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column with the standard guard. The stored number is not checked against any set of
    ''' allowed values here.
    ''' </summary>
    Public Property DefaultPrintSettings() As Integer
        Get
            If Not IsAffected Then
                Return m_DefaultPrintSettings
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultPrintSettings") Then
                    Throw New ExpressionFoundException("DefaultPrintSettings")
                End If
                m_DefaultPrintSettings = Value
                DirtyFields("DefaultPrintSettings") = "DefaultPrintSettings"
                AssignmentParams("@param_DefaultPrintSettings") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer column stored and tracked as given, like ColumnBreakRatio, with no arithmetic
    ''' applied.
    ''' </summary>
    Public Property CopyBreakRatio() As Integer
        Get
            If Not IsAffected Then
                Return m_CopyBreakRatio
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_CopyBreakRatio") Then
                    Throw New ExpressionFoundException("CopyBreakRatio")
                End If
                m_CopyBreakRatio = Value
                DirtyFields("CopyBreakRatio") = "CopyBreakRatio"
                AssignmentParams("@param_CopyBreakRatio") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Boolean column with the standard guard. It is False until a non-null True is loaded or True
    ''' is assigned.
    ''' </summary>
    Public Property AlternativeLine() As Boolean
        Get
            If Not IsAffected Then
                Return m_AlternativeLine
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AlternativeLine") Then
                    Throw New ExpressionFoundException("AlternativeLine")
                End If
                m_AlternativeLine = Value
                DirtyFields("AlternativeLine") = "AlternativeLine"
                AssignmentParams("@param_AlternativeLine") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property PrintLastTotal() As String
        Get
            If Not IsAffected Then
                Return m_PrintLastTotal
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintLastTotal") Then
                    Throw New ExpressionFoundException("PrintLastTotal")
                End If
                m_PrintLastTotal = Value
                DirtyFields("PrintLastTotal") = "PrintLastTotal"
                AssignmentParams("@param_PrintLastTotal") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column with the standard guard. It may be Nothing after a load that found a NULL in
    ''' the column.
    ''' </summary>
    Public Property GroupedColumn() As String
        Get
            If Not IsAffected Then
                Return m_GroupedColumn
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GroupedColumn") Then
                    Throw New ExpressionFoundException("GroupedColumn")
                End If
                m_GroupedColumn = Value
                DirtyFields("GroupedColumn") = "GroupedColumn"
                AssignmentParams("@param_GroupedColumn") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' String column stored and tracked independently of GroupedColumn; nothing here checks that
    ''' the two agree.
    ''' </summary>
    Public Property GroupMerge() As String
        Get
            If Not IsAffected Then
                Return m_GroupMerge
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_GroupMerge") Then
                    Throw New ExpressionFoundException("GroupMerge")
                End If
                m_GroupMerge = Value
                DirtyFields("GroupMerge") = "GroupMerge"
                AssignmentParams("@param_GroupMerge") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Byte property, so a caller must pass a value from 0 to 255. A value out of that range fails
    ''' when it is converted to Byte at the call site, before the setter runs.
    ''' </summary>
    Public Property BeforeLineBreak4showasHdr() As Byte
        Get
            If Not IsAffected Then
                Return m_BeforeLineBreak4showasHdr
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BeforeLineBreak4showasHdr") Then
                    Throw New ExpressionFoundException("BeforeLineBreak4showasHdr")
                End If
                m_BeforeLineBreak4showasHdr = Value
                DirtyFields("BeforeLineBreak4showasHdr") = "BeforeLineBreak4showasHdr"
                AssignmentParams("@param_BeforeLineBreak4showasHdr") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property AfterlineBreak4Showashdr() As Byte
        Get
            If Not IsAffected Then
                Return m_AfterlineBreak4Showashdr
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AfterlineBreak4Showashdr") Then
                    Throw New ExpressionFoundException("AfterlineBreak4Showashdr")
                End If
                m_AfterlineBreak4Showashdr = Value
                DirtyFields("AfterlineBreak4Showashdr") = "AfterlineBreak4Showashdr"
                AssignmentParams("@param_AfterlineBreak4Showashdr") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    Public Property PageBreakInfo() As Boolean
        Get
            If Not IsAffected Then
                Return m_PageBreakInfo
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PageBreakInfo") Then
                    Throw New ExpressionFoundException("PageBreakInfo")
                End If
                m_PageBreakInfo = Value
                DirtyFields("PageBreakInfo") = "PageBreakInfo"
                AssignmentParams("@param_PageBreakInfo") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The last Boolean column. It is guarded and tracked like the others, and
    ''' SetFieldValuesToFieldMembers reads it last.
    ''' </summary>
    Public Property PrintasPlainText() As Boolean
        Get
            If Not IsAffected Then
                Return m_PrintasPlainText
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PrintasPlainText") Then
                    Throw New ExpressionFoundException("PrintasPlainText")
                End If
                m_PrintasPlainText = Value
                DirtyFields("PrintasPlainText") = "PrintasPlainText"
                AssignmentParams("@param_PrintasPlainText") = Value
            Else
                Throw New NoCurrentReportPrintInfoException
            End If
        End Set
    End Property


#End Region

' This constructor is called when there is no current ReportPrintInfo selected by the user.
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' The base constructor runs first with the connection and the optional transaction
        ' (Nothing when omitted). Table is assigned only after it returns, so the table name is
        ' not in place while the base constructor is running.
        MyBase.New(Connection, Transaction)
        Me.Table = "ReportPrintInfo"
    End Sub

' This constructor is called after a ReportPrintInfo is selected.
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired are passed on unchanged, and IsLockRequired
        ' defaults to False. This class never inspects the condition text; it only sets the table
        ' name afterward.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportPrintInfo"
    End Sub


' SetFieldValuesToFieldMembers
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The reader must already be positioned on a row. Columns are read one by one by name, so
        ' any members assigned before a failure keep their new values, and a partly loaded object
        ' is possible.
        Try
            ' Each column name goes through GetOrdinal twice, once for the null test and once for
            ' the read. A missing name fails on this first lookup. A NULL skips the assignment, so
            ' the member keeps whatever value it had before.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                ' CType from Object uses Visual Basic conversion rules, so a column value that is
                ' not exactly Integer still loads. For example, a boxed Short 7 becomes 7, and the
                ' text "12" becomes 12.
                m_ReportId = CType(Reader.GetValue(Reader.GetOrdinal("ReportId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintId")) Then
                m_PrintId = CType(Reader.GetValue(Reader.GetOrdinal("PrintId")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintName")) Then
                ' The member is assigned directly, not through the property, so loading neither
                ' checks IsAffected nor adds anything to DirtyFields or AssignmentParams.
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
                ' Converting to String turns a non-string column into text. For example, a numeric
                ' 10 is stored as "10".
                m_ColumnLength = CType(Reader.GetValue(Reader.GetOrdinal("ColumnLength")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Spaces")) Then
                m_Spaces = CType(Reader.GetValue(Reader.GetOrdinal("Spaces")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CPI")) Then
                m_CPI = CType(Reader.GetValue(Reader.GetOrdinal("CPI")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("Printer")) Then
                m_Printer = CType(Reader.GetValue(Reader.GetOrdinal("Printer")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SetAsDefault")) Then
                ' The Boolean conversion accepts a bit column directly. For an integer column, 0
                ' gives False and any nonzero value gives True.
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
                m_HeaderLines = CType(Reader.GetValue(Reader.GetOrdinal("HeaderLines")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnBreakRatio")) Then
                m_ColumnBreakRatio = CType(Reader.GetValue(Reader.GetOrdinal("ColumnBreakRatio")), Integer)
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
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterrValues")) Then
                m_LetterrValues = CType(Reader.GetValue(Reader.GetOrdinal("LetterrValues")), String)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterLines")) Then
                m_LetterLines = CType(Reader.GetValue(Reader.GetOrdinal("LetterLines")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterFormat")) Then
                m_LetterFormat = CType(Reader.GetValue(Reader.GetOrdinal("LetterFormat")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultPrintSettings")) Then
                m_DefaultPrintSettings = CType(Reader.GetValue(Reader.GetOrdinal("DefaultPrintSettings")), Integer)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyBreakRatio")) Then
                m_CopyBreakRatio = CType(Reader.GetValue(Reader.GetOrdinal("CopyBreakRatio")), Integer)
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
                ' Conversion to Byte is checked: a stored 200 loads as 200, but 300 raises an
                ' OverflowException. That exception is handled by the general catch below, which
                ' closes the reader.
                m_BeforeLineBreak4showasHdr = CType(Reader.GetValue(Reader.GetOrdinal("BeforeLineBreak4showasHdr")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("AfterlineBreak4Showashdr")) Then
                m_AfterlineBreak4Showashdr = CType(Reader.GetValue(Reader.GetOrdinal("AfterlineBreak4Showashdr")), Byte)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PageBreakInfo")) Then
                m_PageBreakInfo = CType(Reader.GetValue(Reader.GetOrdinal("PageBreakInfo")), Boolean)
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintasPlainText")) Then
                ' This is the last column read. If every column above succeeded, all the members
                ' now reflect the row, except for columns that were NULL.
                m_PrintasPlainText = CType(Reader.GetValue(Reader.GetOrdinal("PrintasPlainText")), Boolean)
            End If
        Catch e As IndexOutOfRangeException
            ' The caller's reader is closed before the error propagates, so a caller must not
            ' expect to use it after a failed load.
            Reader.Close()
            ' The IndexOutOfRangeException comes from GetOrdinal when a name is not a column of
            ' the row. The new message combines the original exception's text with the table name
            ' set by the constructor.
            Throw New ApplicationException("The Field " + e.Message + " does not exist in table " + Me.Table)
        Catch e As Exception
            ' Any other failure, such as a conversion error, also closes the reader before
            ' rethrowing.
            Reader.Close()
            ' The same exception object is rethrown without wrapping, so callers see the original
            ' exception type and message.
            Throw e
        End Try
    End Sub

End Class
