' Two abstract, serializable wrappers built on GenericWrapper map one row of the ReportAction
' table and one row of the ReportDisplaysettings table onto typed properties. Each constructor
' hands the connection, optional transaction and, where given, a condition and lock flag to the
' base class, then names the table in Table. SetFieldValuesToFieldMembers copies reader columns
' into the private fields and skips DB nulls. Every property setter writes its field and also
' records the change in the inherited DirtyFields and AssignmentParams collections under the key
' "@param_" plus the column name. Every getter and setter first requires the inherited IsAffected
' flag to be False.
#Region " Imports "

Imports System.Data
Imports System.Math
Imports System.ComponentModel

Imports Fennoren
Imports Fennoren.Win
Imports Fennoren.Win.ShopaidExceptions


#End Region

#Region " GenericReportAction "

''' <summary>
''' Declared MustInherit with Protected constructors, so only a subclass can be created.
''' Serializable means every private field below is saved with the object, including values that
''' were never written back.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericReportAction
    Inherits GenericWrapper

#Region " Table Mapped Fields "
    Public Property ReportId() As Integer
        Get
            ' Reads are refused as well as writes when IsAffected is True, so a caller cannot read
            ' a stale value after that flag is set.
            If Not Me.IsAffected Then
                Return m_ReportId
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' The conflict check comes before any assignment, so a rejected set leaves the
                ' field, DirtyFields and AssignmentParams consistent with each other.
                If Me.ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                End If
                m_ReportId = Value
                ' Key and value are both the column name. Because the key is fixed for this
                ' property, setting it twice reuses one entry instead of adding a second.
                Me.DirtyFields.Item("ReportId") = "ReportId"
                ' This parameter name must be spelled exactly like the key checked in
                ' ExpressionParams above; otherwise a column could carry both an expression and a
                ' plain value.
                Me.AssignmentParams.Item("@param_ReportId") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SelectMode is free text. The reader fills it through CStr, so a non-null column of any type
    ''' arrives as its string form.
    ''' </summary>
    Public Property SelectMode() As String
        Get
            If Not Me.IsAffected Then
                Return m_SelectMode
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SelectMode") Then
                    Throw New ExpressionFoundException("SelectMode")
                End If
                m_SelectMode = Value
                Me.DirtyFields.Item("SelectMode") = "SelectMode"
                Me.AssignmentParams.Item("@param_SelectMode") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ProcName is stored as plain text and goes to AssignmentParams unchanged; nothing here checks
    ''' that it names an existing procedure.
    ''' </summary>
    Public Property ProcName() As String
        Get
            If Not Me.IsAffected Then
                Return m_ProcName
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProcName") Then
                    Throw New ExpressionFoundException("ProcName")
                End If
                m_ProcName = Value
                Me.DirtyFields.Item("ProcName") = "ProcName"
                Me.AssignmentParams.Item("@param_ProcName") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GroupColumns is one string. Any list format inside it is left to the code that reads it,
    ''' because no splitting or validation happens here.
    ''' </summary>
    Public Property GroupColumns() As String
        Get
            If Not Me.IsAffected Then
                Return m_GroupColumns
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GroupColumns") Then
                    Throw New ExpressionFoundException("GroupColumns")
                End If
                m_GroupColumns = Value
                Me.DirtyFields.Item("GroupColumns") = "GroupColumns"
                Me.AssignmentParams.Item("@param_GroupColumns") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' Despite the name, DefaultColumnWidth is a String, so values such as "80" are stored as text
    ''' and never range-checked.
    ''' </summary>
    Public Property DefaultColumnWidth() As String
        Get
            If Not Me.IsAffected Then
                Return m_DefaultColumnWidth
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultColumnWidth") Then
                    Throw New ExpressionFoundException("DefaultColumnWidth")
                End If
                m_DefaultColumnWidth = Value
                Me.DirtyFields.Item("DefaultColumnWidth") = "DefaultColumnWidth"
                Me.AssignmentParams.Item("@param_DefaultColumnWidth") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ColumnWidth is also text; this class keeps its own copy, separate from the ColumnWidth of
    ''' GenericReportDisplaysetting.
    ''' </summary>
    Public Property ColumnWidth() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColumnWidth
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ColumnWidth") Then
                    Throw New ExpressionFoundException("ColumnWidth")
                End If
                m_ColumnWidth = Value
                Me.DirtyFields.Item("ColumnWidth") = "ColumnWidth"
                Me.AssignmentParams.Item("@param_ColumnWidth") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FormatColumn is stored as text with the same guards as the other properties.
    ''' </summary>
    Public Property FormatColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_FormatColumn
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FormatColumn") Then
                    Throw New ExpressionFoundException("FormatColumn")
                End If
                m_FormatColumn = Value
                Me.DirtyFields.Item("FormatColumn") = "FormatColumn"
                Me.AssignmentParams.Item("@param_FormatColumn") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintId is an Integer. When loaded, CInt rounds a fractional column value to the nearest
    ''' even integer on ties, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Property PrintId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PrintId
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintId") Then
                    Throw New ExpressionFoundException("PrintId")
                End If
                m_PrintId = Value
                Me.DirtyFields.Item("PrintId") = "PrintId"
                Me.AssignmentParams.Item("@param_PrintId") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SummaryColumns is a raw string and is written back exactly as assigned.
    ''' </summary>
    Public Property SummaryColumns() As String
        Get
            If Not Me.IsAffected Then
                Return m_SummaryColumns
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SummaryColumns") Then
                    Throw New ExpressionFoundException("SummaryColumns")
                End If
                m_SummaryColumns = Value
                Me.DirtyFields.Item("SummaryColumns") = "SummaryColumns"
                Me.AssignmentParams.Item("@param_SummaryColumns") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DrillDownLink is an Integer, not text. On a fresh instance a DB null leaves it at 0, so 0
    ''' cannot be told apart from a missing value.
    ''' </summary>
    Public Property DrillDownLink() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DrillDownLink
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DrillDownLink") Then
                    Throw New ExpressionFoundException("DrillDownLink")
                End If
                m_DrillDownLink = Value
                Me.DirtyFields.Item("DrillDownLink") = "DrillDownLink"
                Me.AssignmentParams.Item("@param_DrillDownLink") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SkipColumns is a raw string; its content is not parsed here.
    ''' </summary>
    Public Property SkipColumns() As String
        Get
            If Not Me.IsAffected Then
                Return m_SkipColumns
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SkipColumns") Then
                    Throw New ExpressionFoundException("SkipColumns")
                End If
                m_SkipColumns = Value
                Me.DirtyFields.Item("SkipColumns") = "SkipColumns"
                Me.AssignmentParams.Item("@param_SkipColumns") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SummaryRows is text, kept apart from SummaryRowsVisible even though both are strings.
    ''' </summary>
    Public Property SummaryRows() As String
        Get
            If Not Me.IsAffected Then
                Return m_SummaryRows
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SummaryRows") Then
                    Throw New ExpressionFoundException("SummaryRows")
                End If
                m_SummaryRows = Value
                Me.DirtyFields.Item("SummaryRows") = "SummaryRows"
                Me.AssignmentParams.Item("@param_SummaryRows") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SummaryRowsVisible is a String, not a Boolean, so whatever text the column holds is passed
    ''' through unchanged.
    ''' </summary>
    Public Property SummaryRowsVisible() As String
        Get
            If Not Me.IsAffected Then
                Return m_SummaryRowsVisible
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SummaryRowsVisible") Then
                    Throw New ExpressionFoundException("SummaryRowsVisible")
                End If
                m_SummaryRowsVisible = Value
                Me.DirtyFields.Item("SummaryRowsVisible") = "SummaryRowsVisible"
                Me.AssignmentParams.Item("@param_SummaryRowsVisible") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SplitReport is the only Boolean in this class. CBool maps a numeric 0 to False and any other
    ''' number to True when the row is loaded.
    ''' </summary>
    Public Property SplitReport() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_SplitReport
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SplitReport") Then
                    Throw New ExpressionFoundException("SplitReport")
                End If
                m_SplitReport = Value
                Me.DirtyFields.Item("SplitReport") = "SplitReport"
                Me.AssignmentParams.Item("@param_SplitReport") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SplitSkipColumns is free text with the standard guards.
    ''' </summary>
    Public Property SplitSkipColumns() As String
        Get
            If Not Me.IsAffected Then
                Return m_SplitSkipColumns
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SplitSkipColumns") Then
                    Throw New ExpressionFoundException("SplitSkipColumns")
                End If
                m_SplitSkipColumns = Value
                Me.DirtyFields.Item("SplitSkipColumns") = "SplitSkipColumns"
                Me.AssignmentParams.Item("@param_SplitSkipColumns") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' chk4LetterFormat holds an Integer, so any value, not only 0 or 1, is accepted and sent to
    ''' AssignmentParams.
    ''' </summary>
    Public Property chk4LetterFormat() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_chk4LetterFormat
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_chk4LetterFormat") Then
                    Throw New ExpressionFoundException("chk4LetterFormat")
                End If
                m_chk4LetterFormat = Value
                Me.DirtyFields.Item("chk4LetterFormat") = "chk4LetterFormat"
                Me.AssignmentParams.Item("@param_chk4LetterFormat") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FixedFooter is free text and is the last column that SetFieldValuesToFieldMembers reads.
    ''' </summary>
    Public Property FixedFooter() As String
        Get
            If Not Me.IsAffected Then
                Return m_FixedFooter
            Else
                Throw New NoCurrentReportActionException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FixedFooter") Then
                    Throw New ExpressionFoundException("FixedFooter")
                End If
                m_FixedFooter = Value
                Me.DirtyFields.Item("FixedFooter") = "FixedFooter"
                Me.AssignmentParams.Item("@param_FixedFooter") = Value
            Else
                Throw New NoCurrentReportActionException
            End If
        End Set
    End Property
#End Region

#Region " Class Member Declarations "
    ''' <summary>
    ''' Before a load these fields hold the type defaults: 0, Nothing or False. A column that is DB
    ''' null keeps whatever value the field had before the load.
    ''' </summary>
    Private m_ReportId As Integer
    Private m_SelectMode, m_ProcName, m_GroupColumns, m_DefaultColumnWidth, m_ColumnWidth, m_FormatColumn As String
    Private m_PrintId As Integer
    Private m_SummaryColumns As String
    Private m_DrillDownLink As Integer
    Private m_SkipColumns, m_SummaryRows, m_SummaryRowsVisible As String
    Private m_SplitReport As Boolean
    Private m_SplitSkipColumns As String
    Private m_chk4LetterFormat As Integer
    Private m_FixedFooter As String
#End Region

#Region " SetFieldValuestoFieldMembers() Method"
    ''' <summary>
    ''' Looks up each column by name and converts it with CInt, CStr or CBool. A DB null column is
    ''' skipped rather than cleared, so on a reused instance the old value survives a null.
    ''' Overridable, so a subclass can read extra columns. Any failure closes the reader before the
    ''' exception leaves this method.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' GetOrdinal is called twice for each column, once for the null test and once for the
            ' read. A column missing from the result set fails on the first call.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                ' CInt rounds and does not truncate: a decimal 12.0 becomes 12, and 12.5 becomes
                ' 12.
                m_ReportId = CInt(Reader.GetValue(Reader.GetOrdinal("ReportId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectMode")) Then
                m_SelectMode = CStr(Reader.GetValue(Reader.GetOrdinal("SelectMode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProcName")) Then
                m_ProcName = CStr(Reader.GetValue(Reader.GetOrdinal("ProcName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupColumns")) Then
                m_GroupColumns = CStr(Reader.GetValue(Reader.GetOrdinal("GroupColumns")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultColumnWidth")) Then
                m_DefaultColumnWidth = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultColumnWidth")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnWidth")) Then
                m_ColumnWidth = CStr(Reader.GetValue(Reader.GetOrdinal("ColumnWidth")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormatColumn")) Then
                m_FormatColumn = CStr(Reader.GetValue(Reader.GetOrdinal("FormatColumn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintId")) Then
                m_PrintId = CInt(Reader.GetValue(Reader.GetOrdinal("PrintId")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SummaryColumns")) Then
                m_SummaryColumns = CStr(Reader.GetValue(Reader.GetOrdinal("SummaryColumns")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrillDownLink")) Then
                m_DrillDownLink = CInt(Reader.GetValue(Reader.GetOrdinal("DrillDownLink")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SkipColumns")) Then
                m_SkipColumns = CStr(Reader.GetValue(Reader.GetOrdinal("SkipColumns")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SummaryRows")) Then
                m_SummaryRows = CStr(Reader.GetValue(Reader.GetOrdinal("SummaryRows")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SummaryRowsVisible")) Then
                m_SummaryRowsVisible = CStr(Reader.GetValue(Reader.GetOrdinal("SummaryRowsVisible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitReport")) Then
                ' CBool accepts numeric and Boolean column values. Text other than "True" or
                ' "False" raises InvalidCastException, which the second Catch handles.
                m_SplitReport = CBool(Reader.GetValue(Reader.GetOrdinal("SplitReport")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitSkipColumns")) Then
                m_SplitSkipColumns = CStr(Reader.GetValue(Reader.GetOrdinal("SplitSkipColumns")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("chk4LetterFormat")) Then
                m_chk4LetterFormat = CInt(Reader.GetValue(Reader.GetOrdinal("chk4LetterFormat")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedFooter")) Then
                m_FixedFooter = CStr(Reader.GetValue(Reader.GetOrdinal("FixedFooter")))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed before rethrowing, so the caller must not use it again after
            ' this method fails.
            Reader.Close()
            ' A missing column is reported as an ApplicationException whose message combines the
            ' original exception text with Table, for example ending in "does not exist in table
            ' ReportAction".
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Other failures, such as a cast error from CInt on non-numeric text, also close the
            ' reader before they are rethrown.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Passes the connection and optional transaction to the base class, then sets Table, which the
    ''' missing-column message above relies on.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ReportAction"
    End Sub
    ''' <summary>
    ''' The condition and lock flag go unchanged to the base class; IsLockRequired defaults to False
    ''' and Transaction to Nothing.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ReportAction"
    End Sub
#End Region

End Class
#End Region

#Region " GenericReportDisplaysetting "

''' <summary>
''' Same wrapper pattern as GenericReportAction, but bound to ReportDisplaysettings. Its guards
''' throw NoCurrentReportDisplaySettingException instead.
''' </summary>
<Serializable()> _
Public MustInherit Class GenericReportDisplaysetting
    Inherits GenericWrapper

#Region " Table Mapped Fields "
    Public Property Reportid() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Reportid
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            ' As in the other class, IsAffected is checked before the expression conflict. When
            ' both apply, NoCurrentReportDisplaySettingException is the one thrown.
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Reportid") Then
                    Throw New ExpressionFoundException("Reportid")
                End If
                m_Reportid = Value
                Me.DirtyFields.Item("Reportid") = "Reportid"
                Me.AssignmentParams.Item("@param_Reportid") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' DisplayName is stored as free text. Nothing here checks whether two settings share a name.
    ''' </summary>
    Public Property DisplayName() As String
        Get
            If Not Me.IsAffected Then
                Return m_DisplayName
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DisplayName") Then
                    Throw New ExpressionFoundException("DisplayName")
                End If
                m_DisplayName = Value
                Me.DirtyFields.Item("DisplayName") = "DisplayName"
                Me.AssignmentParams.Item("@param_DisplayName") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    Public Property SpreadName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SpreadName
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SpreadName") Then
                    Throw New ExpressionFoundException("SpreadName")
                End If
                m_SpreadName = Value
                Me.DirtyFields.Item("SpreadName") = "SpreadName"
                Me.AssignmentParams.Item("@param_SpreadName") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ColumnIndexes is a single string; any list of indexes it carries is not parsed or validated
    ''' here.
    ''' </summary>
    Public Property ColumnIndexes() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColumnIndexes
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ColumnIndexes") Then
                    Throw New ExpressionFoundException("ColumnIndexes")
                End If
                m_ColumnIndexes = Value
                Me.DirtyFields.Item("ColumnIndexes") = "ColumnIndexes"
                Me.AssignmentParams.Item("@param_ColumnIndexes") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ColumnWidth has the same name as the property in GenericReportAction but lives in a
    ''' different table and field, so setting one never affects the other.
    ''' </summary>
    Public Property ColumnWidth() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColumnWidth
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ColumnWidth") Then
                    Throw New ExpressionFoundException("ColumnWidth")
                End If
                m_ColumnWidth = Value
                Me.DirtyFields.Item("ColumnWidth") = "ColumnWidth"
                Me.AssignmentParams.Item("@param_ColumnWidth") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' LockedColumn is text with the standard guards.
    ''' </summary>
    Public Property LockedColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_LockedColumn
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LockedColumn") Then
                    Throw New ExpressionFoundException("LockedColumn")
                End If
                m_LockedColumn = Value
                Me.DirtyFields.Item("LockedColumn") = "LockedColumn"
                Me.AssignmentParams.Item("@param_LockedColumn") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' VisibleColumn is text; whatever is assigned goes to AssignmentParams unchanged.
    ''' </summary>
    Public Property VisibleColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_VisibleColumn
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VisibleColumn") Then
                    Throw New ExpressionFoundException("VisibleColumn")
                End If
                m_VisibleColumn = Value
                Me.DirtyFields.Item("VisibleColumn") = "VisibleColumn"
                Me.AssignmentParams.Item("@param_VisibleColumn") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SummaryRowsVisible is text here too, so the two classes handle this column alike.
    ''' </summary>
    Public Property SummaryRowsVisible() As String
        Get
            If Not Me.IsAffected Then
                Return m_SummaryRowsVisible
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SummaryRowsVisible") Then
                    Throw New ExpressionFoundException("SummaryRowsVisible")
                End If
                m_SummaryRowsVisible = Value
                Me.DirtyFields.Item("SummaryRowsVisible") = "SummaryRowsVisible"
                Me.AssignmentParams.Item("@param_SummaryRowsVisible") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' SetasDefault is the only Boolean in this class. Setting it only marks this row; nothing here
    ''' clears the flag on other rows.
    ''' </summary>
    Public Property SetasDefault() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_SetasDefault
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SetasDefault") Then
                    Throw New ExpressionFoundException("SetasDefault")
                End If
                m_SetasDefault = Value
                Me.DirtyFields.Item("SetasDefault") = "SetasDefault"
                Me.AssignmentParams.Item("@param_SetasDefault") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' ReportMode is free text; no allowed set of values is enforced.
    ''' </summary>
    Public Property ReportMode() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReportMode
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReportMode") Then
                    Throw New ExpressionFoundException("ReportMode")
                End If
                m_ReportMode = Value
                Me.DirtyFields.Item("ReportMode") = "ReportMode"
                Me.AssignmentParams.Item("@param_ReportMode") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' GroupedColumn is a single string, distinct from GroupColumns in the other class.
    ''' </summary>
    Public Property GroupedColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_GroupedColumn
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GroupedColumn") Then
                    Throw New ExpressionFoundException("GroupedColumn")
                End If
                m_GroupedColumn = Value
                Me.DirtyFields.Item("GroupedColumn") = "GroupedColumn"
                Me.AssignmentParams.Item("@param_GroupedColumn") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
    ''' <summary>
    ''' FreezeColumnIndex is an Integer. A DB null leaves it at 0 on a fresh instance, and negative
    ''' values are accepted without checks.
    ''' </summary>
    Public Property FreezeColumnIndex() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_FreezeColumnIndex
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FreezeColumnIndex") Then
                    Throw New ExpressionFoundException("FreezeColumnIndex")
                End If
                m_FreezeColumnIndex = Value
                Me.DirtyFields.Item("FreezeColumnIndex") = "FreezeColumnIndex"
                Me.AssignmentParams.Item("@param_FreezeColumnIndex") = Value
            Else
                Throw New NoCurrentReportDisplaySettingException
            End If
        End Set
    End Property
#End Region

#Region " Class Member Declarations "
    ''' <summary>
    ''' These fields start at 0, Nothing or False and change only through the setters or
    ''' SetFieldValuesToFieldMembers.
    ''' </summary>
    Private m_Reportid As Integer
    Private m_DisplayName, m_SpreadName, m_ColumnIndexes, m_ColumnWidth, m_LockedColumn As String
    Private m_VisibleColumn, m_SummaryRowsVisible As String
    Private m_SetasDefault As Boolean
    Private m_ReportMode As String
    Private m_GroupedColumn As String
    Private m_FreezeColumnIndex As Integer
#End Region

#Region " SetFieldValuestoFieldMembers() Method"
    ''' <summary>
    ''' Mirrors the loader of GenericReportAction for the twelve display-setting columns. It skips
    ''' DB nulls, converts with CInt, CStr or CBool, and closes the reader on any failure.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reportid")) Then
                m_Reportid = CInt(Reader.GetValue(Reader.GetOrdinal("Reportid")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DisplayName")) Then
                m_DisplayName = CStr(Reader.GetValue(Reader.GetOrdinal("DisplayName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SpreadName")) Then
                m_SpreadName = CStr(Reader.GetValue(Reader.GetOrdinal("SpreadName")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnIndexes")) Then
                m_ColumnIndexes = CStr(Reader.GetValue(Reader.GetOrdinal("ColumnIndexes")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnWidth")) Then
                m_ColumnWidth = CStr(Reader.GetValue(Reader.GetOrdinal("ColumnWidth")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LockedColumn")) Then
                m_LockedColumn = CStr(Reader.GetValue(Reader.GetOrdinal("LockedColumn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VisibleColumn")) Then
                m_VisibleColumn = CStr(Reader.GetValue(Reader.GetOrdinal("VisibleColumn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SummaryRowsVisible")) Then
                m_SummaryRowsVisible = CStr(Reader.GetValue(Reader.GetOrdinal("SummaryRowsVisible")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SetasDefault")) Then
                ' CBool turns a numeric 1 into True and 0 into False; non-Boolean text fails and
                ' is caught below.
                m_SetasDefault = CBool(Reader.GetValue(Reader.GetOrdinal("SetasDefault")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportMode")) Then
                m_ReportMode = CStr(Reader.GetValue(Reader.GetOrdinal("ReportMode")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupedColumn")) Then
                m_GroupedColumn = CStr(Reader.GetValue(Reader.GetOrdinal("GroupedColumn")))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FreezeColumnIndex")) Then
                ' FreezeColumnIndex goes through CInt, so a fractional value rounds; 1.5 becomes
                ' 2.
                m_FreezeColumnIndex = CInt(Reader.GetValue(Reader.GetOrdinal("FreezeColumnIndex")))
            End If
        Catch ex As System.IndexOutOfRangeException
            ' The reader is closed here as well, so after a missing column the reader is no longer
            ' usable.
            Reader.Close()
            ' The message ends with "ReportDisplaysettings", the value set in the constructors
            ' below.
            Throw New System.ApplicationException("The Field " & ex.Message & " does not exist in table " & Table)
        Catch ex As Exception
            ' Any other exception also closes the reader before it is rethrown.
            Reader.Close()
            Throw ex
        End Try
    End Sub
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Sets Table to "ReportDisplaysettings" after the base constructor returns.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Table = "ReportDisplaysettings"
    End Sub
    ''' <summary>
    ''' The condition and lock flag go unchanged to the base class, as in GenericReportAction, and
    ''' then the table name is set.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ReportDisplaysettings"
    End Sub
#End Region

End Class
#End Region
