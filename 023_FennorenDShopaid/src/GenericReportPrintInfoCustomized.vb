Option Strict On

Imports Fennoren.ShopaidExceptions
Imports System.Data
<Serializable()> _
Public MustInherit Class GenericReportPrintInfoCustomized
    Inherits GenericWrapper

    ''' <summary>
    ''' Members start at the type default (0, False or Nothing). They keep that default when the
    ''' loaded column is NULL, so here a NULL cannot be told apart from a real 0, False or
    ''' Nothing.
    ''' </summary>
    Private m_ReportId As Integer
    ''' <summary>
    ''' Integer members are filled with CInt on load and handed to AssignmentParams as Integer
    ''' values by their setters; a NULL column never reaches the conversion.
    ''' </summary>
    Private m_PrintId As Integer
    ''' <summary>
    ''' String members accept any text through their setters, Nothing and the empty string included,
    ''' with no length or content check on either the write or the load.
    ''' </summary>
    Private m_PrintName As String
    Private m_ReportHeaderName As String
    Private m_PrintColumnName As String
    Private m_ColumnDataType As String
    ''' <summary>
    ''' Held as a String, not a number: nothing in this class parses it, so text such as "abc" is
    ''' accepted by the setter and by the load alike.
    ''' </summary>
    Private m_ColumnLength As String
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
    ''' <summary>
    ''' Stored as a plain Integer; CInt on load throws OverflowException for a stored value beyond
    ''' the Integer range, which closes the reader and abandons the rest of the row.
    ''' </summary>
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
    ''' The Byte members can only hold 0 to 255. A stored value outside that range fails the
    ''' whole load in SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_BeforeLineBreak4showasHdr As Byte
    ''' <summary>
    ''' The casing differs from m_BeforeLineBreak4showasHdr; the property, the DirtyFields key, the
    ''' parameter key and the load column each repeat this exact spelling, so they must be changed
    ''' together.
    ''' </summary>
    Private m_AfterlineBreak4Showashdr As Byte
    Private m_PageBreakInfo As Boolean
    ''' <summary>
    ''' Last member the load fills. A missing or unconvertible column anywhere above stops the load
    ''' before this member is reached, so it can still hold its earlier value after a failed load.
    ''' </summary>
    Private m_PrintasPlainText As Boolean


    ''' <summary>
    ''' IsAffected is checked on every read, not once at load. An instance that becomes affected
    ''' later starts throwing even for values it already holds.
    ''' </summary>
    Public Property ReportId() As Integer
        Get
            ' There is no Else on the read path: when IsAffected is True, control drops to the
            ' Throw, so no member value is returned in that state.
            If Not IsAffected Then
                Return m_ReportId
            End If
            ' Reached only when IsAffected is True.
            Throw New NoCurrentReportPrintInfoCustomizedException
        End Get
        Set(ByVal Value As Integer)
            ' A refused write changes nothing. Both the IsAffected check and the
            ' ExpressionParams check run before the member, DirtyFields or AssignmentParams
            ' are touched.
            If Not IsAffected Then
                ' A column that already has an entry in ExpressionParams cannot also take a
                ' literal value. This key must match the "@param_" name written to
                ' AssignmentParams below, or the guard stops catching the conflict.
                If ExpressionParams.ContainsKey("@param_ReportId") Then
                    ' The exception gets the bare column name, not the "@param_" key, so the
                    ' caller sees ReportId rather than @param_ReportId.
                    Throw New ExpressionFoundException("ReportId")
                End If
                ' The new value is not compared with the current one, so assigning the value
                ' already held still adds the DirtyFields entry and the AssignmentParams value.
                m_ReportId = Value
                ' Key and value are the same name, so setting the property twice still leaves
                ' a single entry.
                DirtyFields("ReportId") = "ReportId"
                ' Last write wins. Example: PrintName = "A" then PrintName = "B" leaves one
                ' DirtyFields entry "PrintName", with AssignmentParams("@param_PrintName") and
                ' m_PrintName both "B".
                AssignmentParams("@param_ReportId") = Value
            Else
                ' The write path throws the same exception type as the read path, so while
                ' IsAffected is True a caller sees one exception type whichever way it touches the
                ' property.
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same read and write rules as ReportId.
    ''' </summary>
    Public Property PrintId() As Integer
        Get
            If Not IsAffected Then
                Return m_PrintId
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
        End Get
        Set(ByVal Value As Integer)
            If Not IsAffected Then
                ' The key is the "@param_" prefix plus the column name, the same string written to
                ' AssignmentParams two lines below. Renaming the column means changing this key,
                ' the exception argument, the DirtyFields entry, the AssignmentParams key and the
                ' load line together.
                If ExpressionParams.ContainsKey("@param_PrintId") Then
                    Throw New ExpressionFoundException("PrintId")
                End If
                m_PrintId = Value
                DirtyFields("PrintId") = "PrintId"
                ' Worked example: PrintId = 7 on an unaffected instance with no expression for
                ' this column leaves m_PrintId at 7, DirtyFields("PrintId") holding "PrintId" and
                ' AssignmentParams("@param_PrintId") holding 7.
                AssignmentParams("@param_PrintId") = Value
            Else
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' No check is made on the value, so Nothing or an empty string is stored and passed to
    ''' AssignmentParams as given.
    ''' </summary>
    Public Property PrintName() As String
        Get
            If Not IsAffected Then
                Return m_PrintName
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
        End Get
        Set(ByVal Value As String)
            If Not IsAffected Then
                ' Nothing in this class removes keys from ExpressionParams, so on this class's
                ' side an expression entry for the column blocks every later literal write to
                ' PrintName on this instance.
                If ExpressionParams.ContainsKey("@param_PrintName") Then
                    Throw New ExpressionFoundException("PrintName")
                End If
                m_PrintName = Value
                DirtyFields("PrintName") = "PrintName"
                ' AssignmentParams receives the same string the member now holds. Because String
                ' is immutable, a later write replaces the entry rather than altering the earlier
                ' text.
                AssignmentParams("@param_PrintName") = Value
            Else
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The getter hands back the member itself; since String is immutable, a caller cannot alter
    ''' m_ReportHeaderName through the returned reference and must go through the setter to change
    ''' it.
    ''' </summary>
    Public Property ReportHeaderName() As String
        Get
            If Not IsAffected Then
                Return m_ReportHeaderName
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' No validation ties this value to GroupedColumn or to any other member. Each property is
    ''' guarded and recorded on its own, so setting several leaves one DirtyFields entry per
    ''' property.
    ''' </summary>
    Public Property PrintColumnName() As String
        Get
            If Not IsAffected Then
                Return m_PrintColumnName
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Stored as free text; nothing here checks it against the types of the members or against
    ''' ColumnLength, so any string, empty included, is accepted and recorded.
    ''' </summary>
    Public Property ColumnDataType() As String
        Get
            If Not IsAffected Then
                Return m_ColumnDataType
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' A write records the String exactly as given: "10" stays the string "10" in AssignmentParams,
    ''' and no numeric conversion happens on either the write or the load.
    ''' </summary>
    Public Property ColumnLength() As String
        Get
            If Not IsAffected Then
                Return m_ColumnLength
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' An empty string and Nothing are different values here. The getter returns whichever was last
    ''' set or loaded, and AssignmentParams receives the same one.
    ''' </summary>
    Public Property Spaces() As String
        Get
            If Not IsAffected Then
                Return m_Spaces
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Loaded with CInt, which rounds a fractional stored number half to even. Example: 2.5
    ''' becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Property CPI() As Integer
        Get
            If Not IsAffected Then
                Return m_CPI
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Integer property filled by CInt. A stored decimal such as 1.5 loads as 2, and a value beyond
    ''' the Integer range fails the whole load instead of being clipped.
    ''' </summary>
    Public Property Printer() As Integer
        Get
            If Not IsAffected Then
                Return m_Printer
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Loaded with CBool, so any nonzero stored number reads back as True.
    ''' </summary>
    Public Property SetAsDefault() As Boolean
        Get
            If Not IsAffected Then
                Return m_SetAsDefault
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
        End Get
        Set(ByVal Value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SetAsDefault") Then
                    Throw New ExpressionFoundException("SetAsDefault")
                End If
                m_SetAsDefault = Value
                DirtyFields("SetAsDefault") = "SetAsDefault"
                ' The flag is recorded as the Boolean True or False, not as 1 or 0, even though
                ' the load accepts numeric column values for it.
                AssignmentParams("@param_SetAsDefault") = Value
            Else
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' A write replaces m_FormatCode at once, so the getter returns the new text straight away
    ''' rather than the value that was loaded from the row.
    ''' </summary>
    Public Property FormatCode() As String
        Get
            If Not IsAffected Then
                Return m_FormatCode
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    Public Property FormatMasters() As String
        Get
            If Not IsAffected Then
                Return m_FormatMasters
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Independent of SetAsDefault: setting one Boolean neither clears nor checks the other, so
    ''' both can be True at the same time and each gets its own DirtyFields entry.
    ''' </summary>
    Public Property SetasSpecificDefault() As Boolean
        Get
            If Not IsAffected Then
                Return m_SetasSpecificDefault
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' HeaderControls, HeaderProperties and HeaderValues are separate strings. Nothing in this
    ''' class compares their contents or keeps them in step, so each must be set on its own.
    ''' </summary>
    Public Property HeaderControls() As String
        Get
            If Not IsAffected Then
                Return m_HeaderControls
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Writing this property alone adds only "HeaderProperties" to DirtyFields and leaves
    ''' HeaderControls and HeaderValues unrecorded.
    ''' </summary>
    Public Property HeaderProperties() As String
        Get
            If Not IsAffected Then
                Return m_HeaderProperties
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    Public Property HeaderValues() As String
        Get
            If Not IsAffected Then
                Return m_HeaderValues
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Any Integer is accepted, including zero and negatives; no range is enforced here.
    ''' </summary>
    Public Property HeaderLines() As Integer
        Get
            If Not IsAffected Then
                Return m_HeaderLines
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Held as a whole number. CInt rounds half to even on load, so a stored 0.5 becomes 0 and a
    ''' stored 1.5 becomes 2.
    ''' </summary>
    Public Property ColumnBreakRatio() As Integer
        Get
            If Not IsAffected Then
                Return m_ColumnBreakRatio
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' A String, separate from the two Byte properties BeforeLineBreak4showasHdr and
    ''' AfterlineBreak4Showashdr; setting it neither changes nor records either of them.
    ''' </summary>
    Public Property ShowAsHeader() As String
        Get
            If Not IsAffected Then
                Return m_ShowAsHeader
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The Letter text properties follow the same structure as the Header ones and are just as
    ''' unchecked: any string, empty or Nothing, is stored and recorded.
    ''' </summary>
    Public Property LetterControls() As String
        Get
            If Not IsAffected Then
                Return m_LetterControls
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    Public Property LetterProperties() As String
        Get
            If Not IsAffected Then
                Return m_LetterProperties
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    Public Property LetterrValues() As String
        Get
            If Not IsAffected Then
                Return m_LetterrValues
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Separate from HeaderLines: writing one line count neither updates nor records the other, and
    ''' any Integer, negative included, is stored as given.
    ''' </summary>
    Public Property LetterLines() As Integer
        Get
            If Not IsAffected Then
                Return m_LetterLines
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' A write puts a Boolean into AssignmentParams. The load accepts a numeric column through
    ''' CBool, so a stored 2 reads back as True.
    ''' </summary>
    Public Property LetterFormat() As Boolean
        Get
            If Not IsAffected Then
                Return m_LetterFormat
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Kept as an Integer with no range check. The setter records whatever number is given, and the
    ''' load converts with CInt, so a text value "3" in the column becomes 3.
    ''' </summary>
    Public Property DefaultPrintSettings() As Integer
        Get
            If Not IsAffected Then
                Return m_DefaultPrintSettings
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Like ColumnBreakRatio, a whole number with no check; zero and negative values are stored and
    ''' recorded unchanged.
    ''' </summary>
    Public Property CopyBreakRatio() As Integer
        Get
            If Not IsAffected Then
                Return m_CopyBreakRatio
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Boolean flag with the shared guard; assigning False when the member is already False still
    ''' records the column and the parameter.
    ''' </summary>
    Public Property AlternativeLine() As Boolean
        Get
            If Not IsAffected Then
                Return m_AlternativeLine
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Although the member is a String, the load uses CStr, so a Boolean column value would arrive
    ''' as the text "True" or "False".
    ''' </summary>
    Public Property PrintLastTotal() As String
        Get
            If Not IsAffected Then
                Return m_PrintLastTotal
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Free text with the shared guard; nothing here checks that it names a column or matches
    ''' PrintColumnName.
    ''' </summary>
    Public Property GroupedColumn() As String
        Get
            If Not IsAffected Then
                Return m_GroupedColumn
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The last String property. Its load line is the last CStr conversion, placed before the two
    ''' CByte conversions.
    ''' </summary>
    Public Property GroupMerge() As String
        Get
            If Not IsAffected Then
                Return m_GroupMerge
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' The Byte type limits writes to 0 to 255, and the load converts with CByte, so the stored
    ''' column must stay inside that range too.
    ''' </summary>
    Public Property BeforeLineBreak4showasHdr() As Byte
        Get
            If Not IsAffected Then
                Return m_BeforeLineBreak4showasHdr
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
        End Get
        Set(ByVal Value As Byte)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_BeforeLineBreak4showasHdr") Then
                    Throw New ExpressionFoundException("BeforeLineBreak4showasHdr")
                End If
                m_BeforeLineBreak4showasHdr = Value
                DirtyFields("BeforeLineBreak4showasHdr") = "BeforeLineBreak4showasHdr"
                ' AssignmentParams receives a Byte for this column, not an Integer.
                AssignmentParams("@param_BeforeLineBreak4showasHdr") = Value
            Else
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Same Byte range rule as BeforeLineBreak4showasHdr.
    ''' </summary>
    Public Property AfterlineBreak4Showashdr() As Byte
        Get
            If Not IsAffected Then
                Return m_AfterlineBreak4Showashdr
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    ''' <summary>
    ''' Boolean with the shared pattern; after a load, any stored numeric value other than 0 reads
    ''' back as True.
    ''' </summary>
    Public Property PageBreakInfo() As Boolean
        Get
            If Not IsAffected Then
                Return m_PageBreakInfo
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property


    Public Property PrintasPlainText() As Boolean
        Get
            If Not IsAffected Then
                Return m_PrintasPlainText
            End If
            Throw New NoCurrentReportPrintInfoCustomizedException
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
                Throw New NoCurrentReportPrintInfoCustomizedException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned only after MyBase.New returns. While the base constructor runs, Table
    ''' still holds whatever the base class left in it.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        ' The connection and the optional transaction, Nothing when omitted, are passed to the
        ' base constructor unchanged; this class keeps no reference of its own to either.
        MyBase.New(Connection, Transaction)
        ' Table is the name placed in the missing-column message raised by
        ' SetFieldValuesToFieldMembers, so it has to be set for that message to name this table.
        Me.Table = "ReportPrintInfoCustomized"
    End Sub

    ''' <summary>
    ''' Same ordering: the Condition, Transaction and IsLockRequired values reach the base
    ''' constructor before Table is set to ReportPrintInfoCustomized.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Connection, Transaction and IsLockRequired go to the base constructor
        ' unchanged and in that order; IsLockRequired is False unless the caller passes True.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ' Both constructors set the same table name. A derived class that calls either one sees
        ' Table equal to "ReportPrintInfoCustomized" once its own constructor body starts.
        Me.Table = "ReportPrintInfoCustomized"
    End Sub

    ''' <summary>
    ''' Copies one row from Reader straight into the members, bypassing the properties. Loading
    ''' therefore adds nothing to DirtyFields or AssignmentParams and skips the IsAffected and
    ''' ExpressionParams checks. The reader must already be on a row and must contain every
    ''' column named below. On success the reader stays open for the caller; on any failure it
    ''' is closed before the exception leaves.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        ' The Try wraps every column read, so any exception from GetOrdinal, IsDBNull, GetValue or
        ' a conversion is handled by one of the two Catch blocks below.
        Try
            ' A NULL column leaves the member unchanged instead of resetting it. If the same
            ' instance loads a second row, a NULL there keeps the value from the earlier row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then m_ReportId = CInt(Reader.GetValue(Reader.GetOrdinal("ReportId")))
            ' Each line calls GetOrdinal twice for the same name, once for IsDBNull and once for
            ' GetValue. The IsDBNull test comes first because GetValue returns DBNull.Value for a
            ' NULL, and CInt would throw InvalidCastException on it.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintId")) Then m_PrintId = CInt(Reader.GetValue(Reader.GetOrdinal("PrintId")))
            ' CStr turns a non-text value into its text form; for example, a stored 12 becomes
            ' "12".
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintName")) Then m_PrintName = CStr(Reader.GetValue(Reader.GetOrdinal("PrintName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportHeaderName")) Then m_ReportHeaderName = CStr(Reader.GetValue(Reader.GetOrdinal("ReportHeaderName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintColumnName")) Then m_PrintColumnName = CStr(Reader.GetValue(Reader.GetOrdinal("PrintColumnName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnDataType")) Then m_ColumnDataType = CStr(Reader.GetValue(Reader.GetOrdinal("ColumnDataType")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnLength")) Then m_ColumnLength = CStr(Reader.GetValue(Reader.GetOrdinal("ColumnLength")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Spaces")) Then m_Spaces = CStr(Reader.GetValue(Reader.GetOrdinal("Spaces")))
            ' CInt also accepts a numeric string, so a text column holding "12" loads as 12, while
            ' "abc" throws InvalidCastException and falls to the general handler.
            If Not Reader.IsDBNull(Reader.GetOrdinal("CPI")) Then m_CPI = CInt(Reader.GetValue(Reader.GetOrdinal("CPI")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Printer")) Then m_Printer = CInt(Reader.GetValue(Reader.GetOrdinal("Printer")))
            ' CBool maps numeric 0 to False and any other number to True. A string value must
            ' parse as a Boolean or a number, or the conversion throws.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SetAsDefault")) Then m_SetAsDefault = CBool(Reader.GetValue(Reader.GetOrdinal("SetAsDefault")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormatCode")) Then m_FormatCode = CStr(Reader.GetValue(Reader.GetOrdinal("FormatCode")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormatMasters")) Then m_FormatMasters = CStr(Reader.GetValue(Reader.GetOrdinal("FormatMasters")))
            ' Same conversion as SetAsDefault. The two flags are read independently, so one column
            ' may be NULL while the other sets its member.
            If Not Reader.IsDBNull(Reader.GetOrdinal("SetasSpecificDefault")) Then m_SetasSpecificDefault = CBool(Reader.GetValue(Reader.GetOrdinal("SetasSpecificDefault")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderControls")) Then m_HeaderControls = CStr(Reader.GetValue(Reader.GetOrdinal("HeaderControls")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderProperties")) Then m_HeaderProperties = CStr(Reader.GetValue(Reader.GetOrdinal("HeaderProperties")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderValues")) Then m_HeaderValues = CStr(Reader.GetValue(Reader.GetOrdinal("HeaderValues")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("HeaderLines")) Then m_HeaderLines = CInt(Reader.GetValue(Reader.GetOrdinal("HeaderLines")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnBreakRatio")) Then m_ColumnBreakRatio = CInt(Reader.GetValue(Reader.GetOrdinal("ColumnBreakRatio")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ShowAsHeader")) Then m_ShowAsHeader = CStr(Reader.GetValue(Reader.GetOrdinal("ShowAsHeader")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterControls")) Then m_LetterControls = CStr(Reader.GetValue(Reader.GetOrdinal("LetterControls")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterProperties")) Then m_LetterProperties = CStr(Reader.GetValue(Reader.GetOrdinal("LetterProperties")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterrValues")) Then m_LetterrValues = CStr(Reader.GetValue(Reader.GetOrdinal("LetterrValues")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterLines")) Then m_LetterLines = CInt(Reader.GetValue(Reader.GetOrdinal("LetterLines")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("LetterFormat")) Then m_LetterFormat = CBool(Reader.GetValue(Reader.GetOrdinal("LetterFormat")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultPrintSettings")) Then m_DefaultPrintSettings = CInt(Reader.GetValue(Reader.GetOrdinal("DefaultPrintSettings")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("CopyBreakRatio")) Then m_CopyBreakRatio = CInt(Reader.GetValue(Reader.GetOrdinal("CopyBreakRatio")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AlternativeLine")) Then m_AlternativeLine = CBool(Reader.GetValue(Reader.GetOrdinal("AlternativeLine")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintLastTotal")) Then m_PrintLastTotal = CStr(Reader.GetValue(Reader.GetOrdinal("PrintLastTotal")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupedColumn")) Then m_GroupedColumn = CStr(Reader.GetValue(Reader.GetOrdinal("GroupedColumn")))
            ' Last text column. GroupMerge is read after GroupedColumn, so if the GroupMerge
            ' column is missing, GroupedColumn has already been loaded.
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupMerge")) Then m_GroupMerge = CStr(Reader.GetValue(Reader.GetOrdinal("GroupMerge")))
            ' CByte throws OverflowException outside 0 to 255 (for example, 256), which lands
            ' in the general handler below.
            If Not Reader.IsDBNull(Reader.GetOrdinal("BeforeLineBreak4showasHdr")) Then m_BeforeLineBreak4showasHdr = CByte(Reader.GetValue(Reader.GetOrdinal("BeforeLineBreak4showasHdr")))
            ' Same CByte conversion as the line above; a negative stored value such as -1 also
            ' throws OverflowException.
            If Not Reader.IsDBNull(Reader.GetOrdinal("AfterlineBreak4Showashdr")) Then m_AfterlineBreak4Showashdr = CByte(Reader.GetValue(Reader.GetOrdinal("AfterlineBreak4Showashdr")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PageBreakInfo")) Then m_PageBreakInfo = CBool(Reader.GetValue(Reader.GetOrdinal("PageBreakInfo")))
            ' Final column. Finishing the Try without an exception leaves the reader open and
            ' still positioned on the same row.
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintasPlainText")) Then m_PrintasPlainText = CBool(Reader.GetValue(Reader.GetOrdinal("PrintasPlainText")))
        Catch exp As IndexOutOfRangeException
            ' GetOrdinal throws IndexOutOfRangeException when a named column is absent from
            ' the result set. Members copied before that column keep their new values, so the
            ' instance is left partly loaded.
            Reader.Close()
            ' The caught exception's message is placed in the text where the field name goes,
            ' followed by the table name.
            Throw New ApplicationException("The Field " + exp.Message + " does not exist in table " + Table)
        Catch exp As Exception
            ' Every other failure, including conversion errors, also closes the reader before
            ' rethrowing. A failed load never hands the reader back open.
            Reader.Close()
            ' Throwing the caught variable, rather than using a bare Throw, makes the exception's
            ' stack trace start at this line. If Reader.Close above throws instead, that exception
            ' leaves in place of the original one.
            Throw exp
        End Try
    End Sub

End Class
