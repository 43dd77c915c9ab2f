Option Explicit On
#If Not LITE Then
Imports System
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms

Imports System.Data.OleDb
Imports MSXML2

''' <summary>
''' Abstract data record for one row of the ReportPrintInfo table; derived classes supply the
''' rest. It is compiled only when the LITE symbol is not defined. Every property getter and
''' setter below follows one pattern. Reads and writes throw NoCurrentReportPrintInfoException
''' while IsAffected is True. A setter also refuses a value once an expression is registered for
''' the same parameter. A successful set records the change in DirtyFields and AssignmentParams.
''' </summary>
<Serializable()> Public MustInherit Class GenericReportPrintInfo
    Inherits GenericWrapper
#Region "Field Members"
    ''' <summary>
    ''' Each m_ field backs the property of the same name without the prefix. It is written in only
    ''' two ways: by that property's setter, which also records the change, and by
    ''' SetFieldValuesToFieldMembers, which records nothing. Until a row is loaded or a value is
    ''' set, strings hold Nothing, numbers hold 0 and Booleans hold False, and the getters return
    ''' those defaults as if they were data.
    ''' </summary>
    Private m_ReportId As Integer
    Private m_PrintId As Integer
    Private m_PrintName As String
    Private m_ReportHeaderName As String
    Private m_PrintColumnName As String
    Private m_ColumnDataType As String
    ''' <summary>
    ''' ColumnLength is held as text, not as a number. Comparing or sorting two such values
    ''' therefore compares characters, so "10" comes before "9" even though ten is larger.
    ''' </summary>
    Private m_ColumnLength As String
    ''' <summary>
    ''' Spaces is a String for the same reason as ColumnLength. Any text can be stored in it,
    ''' whether or not it reads as a count.
    ''' </summary>
    Private m_Spaces As String
    ''' <summary>
    ''' For Integer fields such as this one, 0 is the value before any load and also what a DBNull
    ''' column leaves on a fresh object. Reading 0 therefore does not show whether the row held 0 or
    ''' null.
    ''' </summary>
    Private m_CPI As Integer
    Private m_Printer As Integer
    ''' <summary>
    ''' SetAsDefault and SetasSpecificDefault are independent Booleans. Nothing in this class links
    ''' them, so both may be True, both False or one of each.
    ''' </summary>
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
    ''' <summary>
    ''' DefaultPrintSettings is an Integer, not a Boolean, so any whole number can be stored. No
    ''' code here limits it to particular values.
    ''' </summary>
    Private m_DefaultPrintSettings As Integer
    Private m_CopyBreakRatio As Integer
    Private m_AlternativeLine As Boolean
    ''' <summary>
    ''' PrintLastTotal is stored as text even though it sits among flag-like fields. A value such as
    ''' "Y" or "1" is kept exactly as given, with no conversion to Boolean.
    ''' </summary>
    Private m_PrintLastTotal As String
    Private m_GroupedColumn As String
    Private m_GroupMerge As String
    ''' <summary>
    ''' The two Byte fields are the only fields narrower than Integer. Both the setters and the
    ''' loader must deliver a value from 0 to 255, or the conversion fails before the field changes.
    ''' </summary>
    Private m_BeforeLineBreak4showasHdr As Byte
    Private m_AfterlineBreak4Showashdr As Byte
    Private m_PageBreakInfo As Boolean
#End Region
#Region "Property Accessors"
    ''' <summary>
    ''' Nothing in this class treats ReportId as a key. It can be reassigned after a load like any
    ''' other property, and the change is recorded the same way.
    ''' </summary>
    Public Property ReportId() As Integer
        Get
            ' While IsAffected is True the getter throws instead of returning the field.
            ' Callers must not read a record in that state.
            If Not Me.IsAffected Then
                Return m_ReportId
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            ' The IsAffected check comes first, so in that state a setter throws before it
            ' inspects ExpressionParams or touches any field.
            If Not Me.IsAffected Then
                ' A parameter can be bound either to an expression or to a plain value, never
                ' both. When the key is already in ExpressionParams the setter throws before
                ' assigning anything, so the field, DirtyFields and AssignmentParams all stay
                ' unchanged.
                If Me.ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                Else
                    m_ReportId = Value
                    ' The old value is never compared, so assigning the value the field
                    ' already holds still marks it dirty. The key is the property name, so
                    ' repeated sets leave a single entry.
                    Me.DirtyFields("ReportId") = "ReportId"
                    ' The last assignment wins. Setting ReportId to 3 and then to 5 leaves
                    ' "@param_ReportId" holding 5 and one "ReportId" entry in DirtyFields.
                    Me.AssignmentParams("@param_ReportId") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintId repeats the ReportId pattern exactly. Each later property differs only in its
    ''' backing field, its type and the name used in its three keys.
    ''' </summary>
    Public Property PrintId() As Integer
        Get
            ' IsAffected is not declared in this class, so it comes from GenericWrapper or above.
            ' Every getter and setter reads it on each call, so a change to it affects all
            ' properties at once.
            If Not Me.IsAffected Then
                ' Getters do not consult ExpressionParams. For a property with a registered
                ' expression, the getter returns the field's loaded or default value, not anything
                ' derived from that expression.
                Return m_PrintId
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The key literal must equal "@param_" followed by the property name exactly. If a
                ' key were misspelled here, a value would be accepted even though an expression is
                ' registered under the correct key.
                If Me.ExpressionParams.ContainsKey("@param_PrintId") Then
                    ' The exception receives the bare property name, not the "@param_" key. Any
                    ' code that matches on this name should expect it in that form.
                    Throw New ExpressionFoundException("PrintId")
                Else
                    m_PrintId = Value
                    Me.DirtyFields("PrintId") = "PrintId"
                    Me.AssignmentParams("@param_PrintId") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' String setters accept Nothing and the empty string alike. Either one is stored, marked dirty
    ''' and queued as an assignment, with no check on length or content.
    ''' </summary>
    Public Property PrintName() As String
        Get
            If Not Me.IsAffected Then
                ' A string getter returns Nothing, not an empty string, when no setter has run and
                ' the loaded column was null or absent. Code that calls string methods on the
                ' result must handle Nothing.
                Return m_PrintName
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintName") Then
                    Throw New ExpressionFoundException("PrintName")
                Else
                    m_PrintName = Value
                    Me.DirtyFields("PrintName") = "PrintName"
                    Me.AssignmentParams("@param_PrintName") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property ReportHeaderName() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReportHeaderName
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                ' The check runs before the field is written. An ExpressionFoundException from
                ' this setter leaves m_ReportHeaderName exactly as it was.
                If Me.ExpressionParams.ContainsKey("@param_ReportHeaderName") Then
                    Throw New ExpressionFoundException("ReportHeaderName")
                Else
                    m_ReportHeaderName = Value
                    Me.DirtyFields("ReportHeaderName") = "ReportHeaderName"
                    Me.AssignmentParams("@param_ReportHeaderName") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property PrintColumnName() As String
        Get
            If Not Me.IsAffected Then
                Return m_PrintColumnName
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintColumnName") Then
                    Throw New ExpressionFoundException("PrintColumnName")
                Else
                    m_PrintColumnName = Value
                    Me.DirtyFields("PrintColumnName") = "PrintColumnName"
                    Me.AssignmentParams("@param_PrintColumnName") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ColumnDataType is free text. Nothing in this class checks it against a list of type names,
    ''' so an unknown or misspelled type is stored and queued like any other value.
    ''' </summary>
    Public Property ColumnDataType() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColumnDataType
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ColumnDataType") Then
                    Throw New ExpressionFoundException("ColumnDataType")
                Else
                    m_ColumnDataType = Value
                    Me.DirtyFields("ColumnDataType") = "ColumnDataType"
                    Me.AssignmentParams("@param_ColumnDataType") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Because ColumnLength is a String, its setter accepts text that is not a number, such as
    ''' "abc". Only code that later reads the value could reject it.
    ''' </summary>
    Public Property ColumnLength() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColumnLength
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ColumnLength") Then
                    Throw New ExpressionFoundException("ColumnLength")
                Else
                    m_ColumnLength = Value
                    Me.DirtyFields("ColumnLength") = "ColumnLength"
                    Me.AssignmentParams("@param_ColumnLength") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property Spaces() As String
        Get
            If Not Me.IsAffected Then
                Return m_Spaces
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Spaces") Then
                    Throw New ExpressionFoundException("Spaces")
                Else
                    m_Spaces = Value
                    Me.DirtyFields("Spaces") = "Spaces"
                    Me.AssignmentParams("@param_Spaces") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The CPI setter accepts any Integer, including 0 and negative numbers. No range is enforced
    ''' here.
    ''' </summary>
    Public Property CPI() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CPI
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CPI") Then
                    Throw New ExpressionFoundException("CPI")
                Else
                    m_CPI = Value
                    Me.DirtyFields("CPI") = "CPI"
                    Me.AssignmentParams("@param_CPI") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Printer is an Integer with no range check. A value such as -1 is stored and marked dirty
    ''' like any other.
    ''' </summary>
    Public Property Printer() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Printer
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Printer") Then
                    Throw New ExpressionFoundException("Printer")
                Else
                    m_Printer = Value
                    Me.DirtyFields("Printer") = "Printer"
                    Me.AssignmentParams("@param_Printer") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Boolean setter queues False just as it queues True. Assigning False to a field that
    ''' already holds False still adds a DirtyFields entry and an assignment.
    ''' </summary>
    Public Property SetAsDefault() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_SetAsDefault
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SetAsDefault") Then
                    Throw New ExpressionFoundException("SetAsDefault")
                Else
                    m_SetAsDefault = Value
                    Me.DirtyFields("SetAsDefault") = "SetAsDefault"
                    Me.AssignmentParams("@param_SetAsDefault") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property FormatCode() As String
        Get
            If Not Me.IsAffected Then
                Return m_FormatCode
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FormatCode") Then
                    Throw New ExpressionFoundException("FormatCode")
                Else
                    m_FormatCode = Value
                    Me.DirtyFields("FormatCode") = "FormatCode"
                    Me.AssignmentParams("@param_FormatCode") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property FormatMasters() As String
        Get
            If Not Me.IsAffected Then
                Return m_FormatMasters
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FormatMasters") Then
                    Throw New ExpressionFoundException("FormatMasters")
                Else
                    m_FormatMasters = Value
                    Me.DirtyFields("FormatMasters") = "FormatMasters"
                    Me.AssignmentParams("@param_FormatMasters") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This setter changes only its own field and keys. Setting SetasSpecificDefault never clears
    ''' or alters SetAsDefault, and the reverse also holds.
    ''' </summary>
    Public Property SetasSpecificDefault() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_SetasSpecificDefault
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SetasSpecificDefault") Then
                    Throw New ExpressionFoundException("SetasSpecificDefault")
                Else
                    m_SetasSpecificDefault = Value
                    Me.DirtyFields("SetasSpecificDefault") = "SetasSpecificDefault"
                    Me.AssignmentParams("@param_SetasSpecificDefault") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderControls, HeaderProperties and HeaderValues are separate strings with no link enforced
    ''' between them. Setting one leaves the other two as they were, so keeping them consistent is
    ''' up to the caller.
    ''' </summary>
    Public Property HeaderControls() As String
        Get
            If Not Me.IsAffected Then
                Return m_HeaderControls
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_HeaderControls") Then
                    Throw New ExpressionFoundException("HeaderControls")
                Else
                    m_HeaderControls = Value
                    Me.DirtyFields("HeaderControls") = "HeaderControls"
                    Me.AssignmentParams("@param_HeaderControls") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property HeaderProperties() As String
        Get
            If Not Me.IsAffected Then
                Return m_HeaderProperties
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_HeaderProperties") Then
                    Throw New ExpressionFoundException("HeaderProperties")
                Else
                    m_HeaderProperties = Value
                    Me.DirtyFields("HeaderProperties") = "HeaderProperties"
                    Me.AssignmentParams("@param_HeaderProperties") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property HeaderValues() As String
        Get
            If Not Me.IsAffected Then
                Return m_HeaderValues
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_HeaderValues") Then
                    Throw New ExpressionFoundException("HeaderValues")
                Else
                    m_HeaderValues = Value
                    Me.DirtyFields("HeaderValues") = "HeaderValues"
                    Me.AssignmentParams("@param_HeaderValues") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' HeaderLines accepts any Integer through its setter. When it is loaded from a fractional
    ''' column, it takes the rounding rule described in the loader.
    ''' </summary>
    Public Property HeaderLines() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_HeaderLines
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_HeaderLines") Then
                    Throw New ExpressionFoundException("HeaderLines")
                Else
                    m_HeaderLines = Value
                    Me.DirtyFields("HeaderLines") = "HeaderLines"
                    Me.AssignmentParams("@param_HeaderLines") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ColumnBreakRatio is a whole number even though its name suggests a ratio. A column value of
    ''' 1.5 loads as 2, and 2.5 loads as 2, under round-half-to-even.
    ''' </summary>
    Public Property ColumnBreakRatio() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_ColumnBreakRatio
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ColumnBreakRatio") Then
                    Throw New ExpressionFoundException("ColumnBreakRatio")
                Else
                    m_ColumnBreakRatio = Value
                    Me.DirtyFields("ColumnBreakRatio") = "ColumnBreakRatio"
                    Me.AssignmentParams("@param_ColumnBreakRatio") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' ShowAsHeader is a String, separate from the two Byte properties whose names mention
    ''' show-as-header. No code here keeps it consistent with them.
    ''' </summary>
    Public Property ShowAsHeader() As String
        Get
            If Not Me.IsAffected Then
                Return m_ShowAsHeader
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ShowAsHeader") Then
                    Throw New ExpressionFoundException("ShowAsHeader")
                Else
                    m_ShowAsHeader = Value
                    Me.DirtyFields("ShowAsHeader") = "ShowAsHeader"
                    Me.AssignmentParams("@param_ShowAsHeader") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The four Letter properties match the Header group in type and handling; only their names and
    ''' keys differ. A change made to one group's pattern is not picked up by the other group.
    ''' </summary>
    Public Property LetterControls() As String
        Get
            If Not Me.IsAffected Then
                Return m_LetterControls
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LetterControls") Then
                    Throw New ExpressionFoundException("LetterControls")
                Else
                    m_LetterControls = Value
                    Me.DirtyFields("LetterControls") = "LetterControls"
                    Me.AssignmentParams("@param_LetterControls") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property LetterProperties() As String
        Get
            If Not Me.IsAffected Then
                Return m_LetterProperties
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LetterProperties") Then
                    Throw New ExpressionFoundException("LetterProperties")
                Else
                    m_LetterProperties = Value
                    Me.DirtyFields("LetterProperties") = "LetterProperties"
                    Me.AssignmentParams("@param_LetterProperties") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The doubled "r" appears in the field, the column name, the DirtyFields key and the
    ''' parameter key alike. Correcting it in only some of these places breaks the mapping for
    ''' this value.
    ''' </summary>
    Public Property LetterrValues() As String
        Get
            If Not Me.IsAffected Then
                Return m_LetterrValues
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LetterrValues") Then
                    Throw New ExpressionFoundException("LetterrValues")
                Else
                    m_LetterrValues = Value
                    Me.DirtyFields("LetterrValues") = "LetterrValues"
                    Me.AssignmentParams("@param_LetterrValues") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' LetterLines has no range check. The value 0 is stored, marked dirty and queued like any
    ''' other.
    ''' </summary>
    Public Property LetterLines() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_LetterLines
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LetterLines") Then
                    Throw New ExpressionFoundException("LetterLines")
                Else
                    m_LetterLines = Value
                    Me.DirtyFields("LetterLines") = "LetterLines"
                    Me.AssignmentParams("@param_LetterLines") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' LetterFormat is stored and queued like every other Boolean. No code in this class reads it
    ''' to change how another field behaves.
    ''' </summary>
    Public Property LetterFormat() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_LetterFormat
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LetterFormat") Then
                    Throw New ExpressionFoundException("LetterFormat")
                Else
                    m_LetterFormat = Value
                    Me.DirtyFields("LetterFormat") = "LetterFormat"
                    Me.AssignmentParams("@param_LetterFormat") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property DefaultPrintSettings() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DefaultPrintSettings
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultPrintSettings") Then
                    Throw New ExpressionFoundException("DefaultPrintSettings")
                Else
                    m_DefaultPrintSettings = Value
                    Me.DirtyFields("DefaultPrintSettings") = "DefaultPrintSettings"
                    Me.AssignmentParams("@param_DefaultPrintSettings") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' CopyBreakRatio is an Integer like ColumnBreakRatio, so a fractional value loaded from the
    ''' row rounds half to even. For example, 3.5 loads as 4.
    ''' </summary>
    Public Property CopyBreakRatio() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_CopyBreakRatio
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_CopyBreakRatio") Then
                    Throw New ExpressionFoundException("CopyBreakRatio")
                Else
                    m_CopyBreakRatio = Value
                    Me.DirtyFields("CopyBreakRatio") = "CopyBreakRatio"
                    Me.AssignmentParams("@param_CopyBreakRatio") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property AlternativeLine() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_AlternativeLine
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AlternativeLine") Then
                    Throw New ExpressionFoundException("AlternativeLine")
                Else
                    m_AlternativeLine = Value
                    Me.DirtyFields("AlternativeLine") = "AlternativeLine"
                    Me.AssignmentParams("@param_AlternativeLine") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Any text is accepted here, and no Boolean meaning is applied to it. For example, "False" is
    ''' stored as the five-letter string.
    ''' </summary>
    Public Property PrintLastTotal() As String
        Get
            If Not Me.IsAffected Then
                Return m_PrintLastTotal
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintLastTotal") Then
                    Throw New ExpressionFoundException("PrintLastTotal")
                Else
                    m_PrintLastTotal = Value
                    Me.DirtyFields("PrintLastTotal") = "PrintLastTotal"
                    Me.AssignmentParams("@param_PrintLastTotal") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    Public Property GroupedColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_GroupedColumn
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GroupedColumn") Then
                    Throw New ExpressionFoundException("GroupedColumn")
                Else
                    m_GroupedColumn = Value
                    Me.DirtyFields("GroupedColumn") = "GroupedColumn"
                    Me.AssignmentParams("@param_GroupedColumn") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' GroupMerge is stored independently of GroupedColumn. Nothing here requires one to be set
    ''' when the other is.
    ''' </summary>
    Public Property GroupMerge() As String
        Get
            If Not Me.IsAffected Then
                Return m_GroupMerge
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GroupMerge") Then
                    Throw New ExpressionFoundException("GroupMerge")
                Else
                    m_GroupMerge = Value
                    Me.DirtyFields("GroupMerge") = "GroupMerge"
                    Me.AssignmentParams("@param_GroupMerge") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' This property is a Byte, so it only holds 0 to 255. Under the implicit conversions this
    ''' file relies on, passing an Integer such as 300 throws OverflowException at the call,
    ''' before the setter runs.
    ''' </summary>
    Public Property BeforeLineBreak4showasHdr() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_BeforeLineBreak4showasHdr
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Byte)
            ' Value already arrives as a Byte. The field, the DirtyFields entry and the
            ' AssignmentParams entry therefore all carry a Byte from 0 to 255, not an Integer.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_BeforeLineBreak4showasHdr") Then
                    Throw New ExpressionFoundException("BeforeLineBreak4showasHdr")
                Else
                    m_BeforeLineBreak4showasHdr = Value
                    Me.DirtyFields("BeforeLineBreak4showasHdr") = "BeforeLineBreak4showasHdr"
                    Me.AssignmentParams("@param_BeforeLineBreak4showasHdr") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The same 0 to 255 Byte range applies here as to BeforeLineBreak4showasHdr.
    ''' </summary>
    Public Property AfterlineBreak4Showashdr() As Byte
        Get
            If Not Me.IsAffected Then
                Return m_AfterlineBreak4Showashdr
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Byte)
            ' The same IsAffected, ExpressionParams and key-name rules apply here as in every
            ' other setter. The key spelling "AfterlineBreak4Showashdr" must match the field and
            ' column names exactly.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_AfterlineBreak4Showashdr") Then
                    Throw New ExpressionFoundException("AfterlineBreak4Showashdr")
                Else
                    m_AfterlineBreak4Showashdr = Value
                    Me.DirtyFields("AfterlineBreak4Showashdr") = "AfterlineBreak4Showashdr"
                    Me.AssignmentParams("@param_AfterlineBreak4Showashdr") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' PageBreakInfo is the last property. Its loader line is the last statement before the Catch,
    ''' so it is filled only after every earlier column has loaded without error.
    ''' </summary>
    Public Property PageBreakInfo() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_PageBreakInfo
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PageBreakInfo") Then
                    Throw New ExpressionFoundException("PageBreakInfo")
                Else
                    m_PageBreakInfo = Value
                    Me.DirtyFields("PageBreakInfo") = "PageBreakInfo"
                    Me.AssignmentParams("@param_PageBreakInfo") = Value
                End If
            Else
                Throw New NoCurrentReportPrintInfoException()
            End If
        End Set
    End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Table is set only after the base constructor has returned. Nothing that runs inside
    ''' MyBase.New can see this table name.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' Connection and Transaction are passed on unchanged. Transaction is Nothing whenever the
        ' caller omits it.
        MyBase.New(Connection, Transaction)
        ' The same table name literal appears in the other constructor, and the two must match.
        ' Code that relies on Table sees the same name whichever constructor built the object.
        Me.Table = "ReportPrintInfo"
    End Sub
    ''' <summary>
    ''' Condition and IsLockRequired are passed straight to the base constructor. IsLockRequired
    ''' defaults to False. As with the other constructor, Table is assigned only after the base
    ''' constructor finishes.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is forwarded as given. This class neither inspects it nor stores it.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Table is assigned here exactly as in the first constructor. Changing one of these
        ' literals without the other would give the two construction paths different tables.
        Me.Table = "ReportPrintInfo"
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' Copies one data row into the fields. It writes the m_ fields directly, bypassing the
    ''' setters. Loaded values therefore create no DirtyFields or AssignmentParams entries, and
    ''' IsAffected is not checked here. Each assignment converts the Object from GetValue to the
    ''' field's type implicitly. That only compiles because Option Strict is off for this file.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        ' The whole load runs in one Try. A missing column, a failed cast or an overflow all reach
        ' the single Catch below.
        Try
            ' A DBNull column is skipped, so the field keeps whatever it held before: Nothing,
            ' 0 or False on a new object, or the previous row's value on a reused one.
            ' GetOrdinal is looked up by name and throws if the column is absent. The row must
            ' therefore contain every column named in this method.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
            ' Each column name is passed to GetOrdinal twice, once for the null test and once for
            ' the read. Renaming a column means changing both literals on its line.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintId")) Then m_PrintId = Reader.GetValue(Reader.GetOrdinal("PrintId"))
            ' String fields take any non-null column value as text. A numeric 12 becomes "12".
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintName")) Then m_PrintName = Reader.GetValue(Reader.GetOrdinal("PrintName"))
            ' The Reader must already be positioned on a row. If the reader has no current row,
            ' the reads on these lines fail, and the failure reaches the Catch.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportHeaderName")) Then m_ReportHeaderName = Reader.GetValue(Reader.GetOrdinal("ReportHeaderName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintColumnName")) Then m_PrintColumnName = Reader.GetValue(Reader.GetOrdinal("PrintColumnName"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnDataType")) Then m_ColumnDataType = Reader.GetValue(Reader.GetOrdinal("ColumnDataType"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnLength")) Then m_ColumnLength = Reader.GetValue(Reader.GetOrdinal("ColumnLength"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Spaces")) Then m_Spaces = Reader.GetValue(Reader.GetOrdinal("Spaces"))
            ' Integer fields convert with rounding to the nearest even number when the column
            ' holds a fraction. For example, 2.5 gives 2 and 3.5 gives 4. A value outside the
            ' Integer range throws OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CPI")) Then m_CPI = Reader.GetValue(Reader.GetOrdinal("CPI"))
            ' Fields are filled from top to bottom. If a conversion throws partway, for example on
            ' an out-of-range CPI, the fields above keep their new values and those below keep
            ' their old ones, so the object mixes data from two rows.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Printer")) Then m_Printer = Reader.GetValue(Reader.GetOrdinal("Printer"))
            ' Boolean fields follow Visual Basic conversion rules. Any nonzero number gives
            ' True (1 and -1 alike) and 0 gives False. The texts "True" and "False" also
            ' convert; other text throws InvalidCastException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SetAsDefault")) Then m_SetAsDefault = Reader.GetValue(Reader.GetOrdinal("SetAsDefault"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormatCode")) Then m_FormatCode = Reader.GetValue(Reader.GetOrdinal("FormatCode"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormatMasters")) Then m_FormatMasters = Reader.GetValue(Reader.GetOrdinal("FormatMasters"))
            ' Like SetAsDefault, this field converts a 1 or a -1 to True. A value of 2 also gives
            ' True, because any nonzero number does.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SetasSpecificDefault")) Then m_SetasSpecificDefault = Reader.GetValue(Reader.GetOrdinal("SetasSpecificDefault"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderControls")) Then m_HeaderControls = Reader.GetValue(Reader.GetOrdinal("HeaderControls"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderProperties")) Then m_HeaderProperties = Reader.GetValue(Reader.GetOrdinal("HeaderProperties"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderValues")) Then m_HeaderValues = Reader.GetValue(Reader.GetOrdinal("HeaderValues"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderLines")) Then m_HeaderLines = Reader.GetValue(Reader.GetOrdinal("HeaderLines"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnBreakRatio")) Then m_ColumnBreakRatio = Reader.GetValue(Reader.GetOrdinal("ColumnBreakRatio"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShowAsHeader")) Then m_ShowAsHeader = Reader.GetValue(Reader.GetOrdinal("ShowAsHeader"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterControls")) Then m_LetterControls = Reader.GetValue(Reader.GetOrdinal("LetterControls"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterProperties")) Then m_LetterProperties = Reader.GetValue(Reader.GetOrdinal("LetterProperties"))
            ' The row must contain a column spelled "LetterrValues", with the doubled r. A column
            ' named "LetterValues" makes GetOrdinal throw here.
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterrValues")) Then m_LetterrValues = Reader.GetValue(Reader.GetOrdinal("LetterrValues"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterLines")) Then m_LetterLines = Reader.GetValue(Reader.GetOrdinal("LetterLines"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterFormat")) Then m_LetterFormat = Reader.GetValue(Reader.GetOrdinal("LetterFormat"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultPrintSettings")) Then m_DefaultPrintSettings = Reader.GetValue(Reader.GetOrdinal("DefaultPrintSettings"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyBreakRatio")) Then m_CopyBreakRatio = Reader.GetValue(Reader.GetOrdinal("CopyBreakRatio"))
            ' AlternativeLine loads by the same Boolean conversion as the other flag fields. This
            ' happens without any check of IsAffected or ExpressionParams.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternativeLine")) Then m_AlternativeLine = Reader.GetValue(Reader.GetOrdinal("AlternativeLine"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintLastTotal")) Then m_PrintLastTotal = Reader.GetValue(Reader.GetOrdinal("PrintLastTotal"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupedColumn")) Then m_GroupedColumn = Reader.GetValue(Reader.GetOrdinal("GroupedColumn"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupMerge")) Then m_GroupMerge = Reader.GetValue(Reader.GetOrdinal("GroupMerge"))
            ' A column value above 255 or below 0 cannot fit the Byte field and throws
            ' OverflowException. For example, 300 fails and 255 loads.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BeforeLineBreak4showasHdr")) Then m_BeforeLineBreak4showasHdr = Reader.GetValue(Reader.GetOrdinal("BeforeLineBreak4showasHdr"))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AfterlineBreak4Showashdr")) Then m_AfterlineBreak4Showashdr = Reader.GetValue(Reader.GetOrdinal("AfterlineBreak4Showashdr"))
            ' The method returns without touching DirtyFields, AssignmentParams or
            ' ExpressionParams, so values set before the load stay queued while the getters show
            ' the loaded values. For example, setting Printer to 4 and then loading a row with
            ' Printer 2 makes Printer read 2 while "@param_Printer" still holds 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PageBreakInfo")) Then m_PageBreakInfo = Reader.GetValue(Reader.GetOrdinal("PageBreakInfo"))
        Catch eX As Exception
            ' The same exception object is rethrown, so callers see its original type and message,
            ' and none of the fields already loaded are restored. Because Throw eX is used rather
            ' than a bare Throw, the stack trace starts at this line.
            Throw eX
        End Try
    End Sub

#End Region

End Class
#End If
