' Defines two abstract row wrappers on top of GenericWrapper, one for the ReportDrillDown table
' and one for ReportGraphSetting, each keeping one private field per column. Loading goes through
' SetFieldValuesToFieldMembers, which copies non-null reader columns straight into those fields.
' Changes go through the property setters, which update the field and also record the column in
' the inherited DirtyFields and its value under "@param_<Column>" in AssignmentParams. Every
' getter and setter first checks the inherited IsAffected flag and throws the class's own
' exception when it is True. A setter also refuses a column whose "@param_" key already sits in
' ExpressionParams.
Option Explicit On
Option Strict On
Imports System
Imports System.Data
Imports Fennoren
''' <summary>
''' Abstract wrapper for ReportDrillDown rows; both constructors are Protected, so only a subclass
''' can create one. The &lt;Serializable()&gt; attribute makes the private fields below part of the
''' serialized state, so any field added here must itself be serializable.
''' </summary>
<Serializable()> Public MustInherit Class GenericReportDrillDown
    Inherits GenericWrapper

    ''' <summary>
    ''' Backing fields start at their type defaults (0 or Nothing) and change only through a setter
    ''' or SetFieldValuesToFieldMembers, so a column that was NULL when loaded reads back as that
    ''' default on a fresh instance.
    ''' </summary>
    Private m_DrillDownId As Integer
    ''' <summary>
    ''' Held as Byte, so the loaded column value must fit 0 to 255; a stored 300 makes CByte throw
    ''' an OverflowException during loading.
    ''' </summary>
    Private m_DrillDownMode As Byte
    Private m_ReportId As Integer
    Private m_ActionMode As String
    Private m_ActionProcedure As String
    Private m_ActionParam As String
    Private m_DrillDownLink As Integer
    Private m_DrillDownTitle As String
    Private m_AlternateReportId As Integer
    Private m_AlternateActionMode As String
    Private m_AlternateActionParam As String
    Private m_MenuId As Integer

    ''' <summary>
    ''' Every property in this class repeats the pattern shown here: a getter guarded by IsAffected,
    ''' and a setter that changes the field and records the change for the base class in the same
    ''' step.
    ''' </summary>
    Public Property DrillDownId() As Integer

        Get
            ' The field can be read only while IsAffected is False; otherwise the getter throws
            ' instead of returning the value.
            If IsAffected = False Then
                Return m_DrillDownId
            Else
                ' The exception is specific to this class, so callers can tell it apart from
                ' NoCurrentReportGraphSettingException thrown by the other wrapper.
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As Integer)
            If IsAffected = False Then
                ' This check runs before any state changes, so a rejected assignment leaves the
                ' field, DirtyFields and AssignmentParams as they were. The key uses the same
                ' "@param_" prefix plus column name as the AssignmentParams write below, and the
                ' two strings must stay identical.
                If ExpressionParams.ContainsKey("@param_DrillDownId") Then
                    Throw New ExpressionFoundException("DrillDownId")
                End If
                ' These three writes belong together: the field feeds later getters, DirtyFields
                ' records the column by name, and AssignmentParams holds the value under the key
                ' checked above. Setting the property twice writes to the same keys again rather
                ' than using new ones.
                m_DrillDownId = Val
                ' Key and value are both the column name, the same string that
                ' SetFieldValuesToFieldMembers passes to GetOrdinal.
                DirtyFields("DrillDownId") = "DrillDownId"
                AssignmentParams("@param_DrillDownId") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded pattern as DrillDownId. With Option Strict On, callers holding an Integer must
    ''' convert it to Byte explicitly before assigning.
    ''' </summary>
    Public Property DrillDownMode() As Byte

        Get
            If IsAffected = False Then
                Return m_DrillDownMode
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As Byte)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DrillDownMode") Then
                    Throw New ExpressionFoundException("DrillDownMode")
                End If
                m_DrillDownMode = Val
                DirtyFields("DrillDownMode") = "DrillDownMode"
                AssignmentParams("@param_DrillDownMode") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded pattern; this ReportId belongs to the drill-down row and is separate from the
    ''' ReportId property of GenericReportGraphSetting.
    ''' </summary>
    Public Property ReportId() As Integer

        Get
            If IsAffected = False Then
                Return m_ReportId
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                End If
                m_ReportId = Val
                DirtyFields("ReportId") = "ReportId"
                AssignmentParams("@param_ReportId") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' String properties accept Nothing; the setter stores and records it like any other value, and
    ''' the getter returns it unchanged.
    ''' </summary>
    Public Property ActionMode() As String

        Get
            If IsAffected = False Then
                Return m_ActionMode
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ActionMode") Then
                    Throw New ExpressionFoundException("ActionMode")
                End If
                m_ActionMode = Val
                DirtyFields("ActionMode") = "ActionMode"
                AssignmentParams("@param_ActionMode") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    Public Property ActionProcedure() As String

        Get
            If IsAffected = False Then
                Return m_ActionProcedure
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ActionProcedure") Then
                    Throw New ExpressionFoundException("ActionProcedure")
                End If
                m_ActionProcedure = Val
                DirtyFields("ActionProcedure") = "ActionProcedure"
                AssignmentParams("@param_ActionProcedure") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same pattern as ActionMode; the text is stored as given, with no parsing or length check in
    ''' this class.
    ''' </summary>
    Public Property ActionParam() As String

        Get
            If IsAffected = False Then
                Return m_ActionParam
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ActionParam") Then
                    Throw New ExpressionFoundException("ActionParam")
                End If
                m_ActionParam = Val
                DirtyFields("ActionParam") = "ActionParam"
                AssignmentParams("@param_ActionParam") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded Integer pattern as DrillDownId.
    ''' </summary>
    Public Property DrillDownLink() As Integer

        Get
            If IsAffected = False Then
                Return m_DrillDownLink
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DrillDownLink") Then
                    Throw New ExpressionFoundException("DrillDownLink")
                End If
                m_DrillDownLink = Val
                DirtyFields("DrillDownLink") = "DrillDownLink"
                AssignmentParams("@param_DrillDownLink") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded String pattern; an empty string and Nothing are both stored exactly as passed.
    ''' </summary>
    Public Property DrillDownTitle() As String

        Get
            If IsAffected = False Then
                Return m_DrillDownTitle
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DrillDownTitle") Then
                    Throw New ExpressionFoundException("DrillDownTitle")
                End If
                m_DrillDownTitle = Val
                DirtyFields("DrillDownTitle") = "DrillDownTitle"
                AssignmentParams("@param_DrillDownTitle") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded Integer pattern; its value is independent of ReportId, and neither setter reads
    ''' the other.
    ''' </summary>
    Public Property AlternateReportId() As Integer

        Get
            If IsAffected = False Then
                Return m_AlternateReportId
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AlternateReportId") Then
                    Throw New ExpressionFoundException("AlternateReportId")
                End If
                m_AlternateReportId = Val
                DirtyFields("AlternateReportId") = "AlternateReportId"
                AssignmentParams("@param_AlternateReportId") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded String pattern as ActionMode.
    ''' </summary>
    Public Property AlternateActionMode() As String

        Get
            If IsAffected = False Then
                Return m_AlternateActionMode
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AlternateActionMode") Then
                    Throw New ExpressionFoundException("AlternateActionMode")
                End If
                m_AlternateActionMode = Val
                DirtyFields("AlternateActionMode") = "AlternateActionMode"
                AssignmentParams("@param_AlternateActionMode") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded String pattern as ActionParam.
    ''' </summary>
    Public Property AlternateActionParam() As String

        Get
            If IsAffected = False Then
                Return m_AlternateActionParam
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_AlternateActionParam") Then
                    Throw New ExpressionFoundException("AlternateActionParam")
                End If
                m_AlternateActionParam = Val
                DirtyFields("AlternateActionParam") = "AlternateActionParam"
                AssignmentParams("@param_AlternateActionParam") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Last column of the drill-down row; same guarded Integer pattern.
    ''' </summary>
    Public Property MenuId() As Integer

        Get
            If IsAffected = False Then
                Return m_MenuId
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Get

        Set(ByVal Val As Integer)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_MenuId") Then
                    Throw New ExpressionFoundException("MenuId")
                End If
                m_MenuId = Val
                DirtyFields("MenuId") = "MenuId"
                AssignmentParams("@param_MenuId") = Val
            Else
                Throw New NoCurrentReportDrillDownException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Constructor without a condition: the connection and optional transaction go straight to the
    ''' base constructor, and the table name is set afterwards.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Assigned after MyBase.New returns, so whatever the base constructor does runs before
        ' this class has set its table name.
        Me.Table = "ReportDrillDown"
    End Sub

    ''' <summary>
    ''' Constructor with a condition: Condition, Transaction and IsLockRequired pass unchanged to
    ''' the base constructor; Transaction defaults to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportDrillDown"
    End Sub

    ''' <summary>
    ''' Copies the current row of Reader into the backing fields column by column. It bypasses the
    ''' setters, so DirtyFields and AssignmentParams stay untouched and no IsAffected or
    ''' ExpressionParams check runs. Reader must already be on a row, and every listed column must
    ''' exist in the result set or GetOrdinal fails. A NULL column is skipped and its field keeps
    ''' its earlier value; for example, a fresh instance keeps 0 for a NULL DrillDownLink.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' GetOrdinal runs twice per column, once for the null test and once for the read, with
            ' the same name each time, so both strings must be edited together.
            If Reader.IsDBNull(Reader.GetOrdinal("DrillDownId")) = False Then
                m_DrillDownId = CInt(Reader.GetValue(Reader.GetOrdinal("DrillDownId")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DrillDownMode")) = False Then
                ' CByte throws OverflowException outside 0 to 255 and rounds fractional numbers to
                ' even, so a returned 2.5 becomes 2.
                m_DrillDownMode = CByte(Reader.GetValue(Reader.GetOrdinal("DrillDownMode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ReportId")) = False Then
                ' CInt accepts whatever numeric type the provider returns; a 64-bit 7 becomes 7,
                ' but a value beyond the Integer range throws OverflowException.
                m_ReportId = CInt(Reader.GetValue(Reader.GetOrdinal("ReportId")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ActionMode")) = False Then
                ' CStr also converts non-string values, so a numeric 5 returned for this column
                ' would be stored as "5".
                m_ActionMode = CStr(Reader.GetValue(Reader.GetOrdinal("ActionMode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ActionProcedure")) = False Then
                m_ActionProcedure = CStr(Reader.GetValue(Reader.GetOrdinal("ActionProcedure")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ActionParam")) = False Then
                m_ActionParam = CStr(Reader.GetValue(Reader.GetOrdinal("ActionParam")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DrillDownLink")) = False Then
                m_DrillDownLink = CInt(Reader.GetValue(Reader.GetOrdinal("DrillDownLink")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DrillDownTitle")) = False Then
                m_DrillDownTitle = CStr(Reader.GetValue(Reader.GetOrdinal("DrillDownTitle")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AlternateReportId")) = False Then
                m_AlternateReportId = CInt(Reader.GetValue(Reader.GetOrdinal("AlternateReportId")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AlternateActionMode")) = False Then
                m_AlternateActionMode = CStr(Reader.GetValue(Reader.GetOrdinal("AlternateActionMode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("AlternateActionParam")) = False Then
                m_AlternateActionParam = CStr(Reader.GetValue(Reader.GetOrdinal("AlternateActionParam")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("MenuId")) = False Then
                m_MenuId = CInt(Reader.GetValue(Reader.GetOrdinal("MenuId")))
            End If
        Catch ex As Exception
            ' A lookup or conversion failure above reaches the caller here. Fields copied before
            ' the failing column keep their new values, so a partial load is possible.
            Throw ex
        End Try
    End Sub

End Class

''' <summary>
''' Abstract wrapper for ReportGraphSetting rows. It uses the same GenericWrapper pattern as
''' GenericReportDrillDown but throws its own NoCurrentReportGraphSettingException.
''' </summary>
<Serializable()> Public MustInherit Class GenericReportGraphSetting
    Inherits GenericWrapper

    Private m_ReportId As Integer
    Private m_SelectMode As String
    Private m_XAxisFields As String
    Private m_YAxisFields As String
    Private m_DefaultXAxisSetting As String
    Private m_DefaultYAxisSetting As String
    Private m_UserXAxisSetting As String
    Private m_UserYAxisSetting As String
    Private m_ToSearch As String
    ''' <summary>
    ''' The only Boolean field; it defaults to False, so a NULL LastViewed column reads back as
    ''' False on a fresh instance.
    ''' </summary>
    Private m_LastViewed As Boolean
    Private m_ChartType As String
    Private m_Color As String
    Private m_ShowValue As String

    ''' <summary>
    ''' Same guarded getter and recorded setter as the drill-down properties, throwing
    ''' NoCurrentReportGraphSettingException whenever IsAffected is True.
    ''' </summary>
    Public Property ReportId() As Integer

        Get
            If IsAffected = False Then
                Return m_ReportId
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As Integer)
            If IsAffected = False Then
                ' Refuses a plain value when ExpressionParams already holds "@param_ReportId"; no
                ' state changes before this check.
                If ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                End If
                m_ReportId = Val
                DirtyFields("ReportId") = "ReportId"
                AssignmentParams("@param_ReportId") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    Public Property SelectMode() As String

        Get
            If IsAffected = False Then
                Return m_SelectMode
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_SelectMode") Then
                    Throw New ExpressionFoundException("SelectMode")
                End If
                m_SelectMode = Val
                DirtyFields("SelectMode") = "SelectMode"
                AssignmentParams("@param_SelectMode") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Axis field lists are stored exactly as given; nothing here splits or validates them, so any
    ''' format rules belong to the caller.
    ''' </summary>
    Public Property XAxisFields() As String

        Get
            If IsAffected = False Then
                Return m_XAxisFields
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_XAxisFields") Then
                    Throw New ExpressionFoundException("XAxisFields")
                End If
                m_XAxisFields = Val
                DirtyFields("XAxisFields") = "XAxisFields"
                AssignmentParams("@param_XAxisFields") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    Public Property YAxisFields() As String

        Get
            If IsAffected = False Then
                Return m_YAxisFields
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_YAxisFields") Then
                    Throw New ExpressionFoundException("YAxisFields")
                End If
                m_YAxisFields = Val
                DirtyFields("YAxisFields") = "YAxisFields"
                AssignmentParams("@param_YAxisFields") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Default and user axis settings are four independent columns; setting one never changes
    ''' another.
    ''' </summary>
    Public Property DefaultXAxisSetting() As String

        Get
            If IsAffected = False Then
                Return m_DefaultXAxisSetting
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DefaultXAxisSetting") Then
                    Throw New ExpressionFoundException("DefaultXAxisSetting")
                End If
                m_DefaultXAxisSetting = Val
                DirtyFields("DefaultXAxisSetting") = "DefaultXAxisSetting"
                AssignmentParams("@param_DefaultXAxisSetting") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    Public Property DefaultYAxisSetting() As String

        Get
            If IsAffected = False Then
                Return m_DefaultYAxisSetting
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_DefaultYAxisSetting") Then
                    Throw New ExpressionFoundException("DefaultYAxisSetting")
                End If
                m_DefaultYAxisSetting = Val
                DirtyFields("DefaultYAxisSetting") = "DefaultYAxisSetting"
                AssignmentParams("@param_DefaultYAxisSetting") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    Public Property UserXAxisSetting() As String

        Get
            If IsAffected = False Then
                Return m_UserXAxisSetting
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserXAxisSetting") Then
                    Throw New ExpressionFoundException("UserXAxisSetting")
                End If
                m_UserXAxisSetting = Val
                DirtyFields("UserXAxisSetting") = "UserXAxisSetting"
                AssignmentParams("@param_UserXAxisSetting") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    Public Property UserYAxisSetting() As String

        Get
            If IsAffected = False Then
                Return m_UserYAxisSetting
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_UserYAxisSetting") Then
                    Throw New ExpressionFoundException("UserYAxisSetting")
                End If
                m_UserYAxisSetting = Val
                DirtyFields("UserYAxisSetting") = "UserYAxisSetting"
                AssignmentParams("@param_UserYAxisSetting") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    Public Property ToSearch() As String

        Get
            If IsAffected = False Then
                Return m_ToSearch
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ToSearch") Then
                    Throw New ExpressionFoundException("ToSearch")
                End If
                m_ToSearch = Val
                DirtyFields("ToSearch") = "ToSearch"
                AssignmentParams("@param_ToSearch") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Records a Boolean in AssignmentParams; the loader turns the stored value back into a Boolean
    ''' with CBool.
    ''' </summary>
    Public Property LastViewed() As Boolean

        Get
            If IsAffected = False Then
                Return m_LastViewed
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As Boolean)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_LastViewed") Then
                    Throw New ExpressionFoundException("LastViewed")
                End If
                m_LastViewed = Val
                DirtyFields("LastViewed") = "LastViewed"
                AssignmentParams("@param_LastViewed") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded String pattern; the chart type text is not checked against any list here.
    ''' </summary>
    Public Property ChartType() As String

        Get
            If IsAffected = False Then
                Return m_ChartType
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ChartType") Then
                    Throw New ExpressionFoundException("ChartType")
                End If
                m_ChartType = Val
                DirtyFields("ChartType") = "ChartType"
                AssignmentParams("@param_ChartType") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Same guarded String pattern; the colour text is stored without parsing.
    ''' </summary>
    Public Property Color() As String

        Get
            If IsAffected = False Then
                Return m_Color
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_Color") Then
                    Throw New ExpressionFoundException("Color")
                End If
                m_Color = Val
                DirtyFields("Color") = "Color"
                AssignmentParams("@param_Color") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Though named like a flag, this is a String and is stored as given, unlike LastViewed.
    ''' </summary>
    Public Property ShowValue() As String

        Get
            If IsAffected = False Then
                Return m_ShowValue
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Get

        Set(ByVal Val As String)
            If IsAffected = False Then
                If ExpressionParams.ContainsKey("@param_ShowValue") Then
                    Throw New ExpressionFoundException("ShowValue")
                End If
                m_ShowValue = Val
                DirtyFields("ShowValue") = "ShowValue"
                AssignmentParams("@param_ShowValue") = Val
            Else
                Throw New NoCurrentReportGraphSettingException
            End If
        End Set

    End Property

    ''' <summary>
    ''' Constructor without a condition, matching GenericReportDrillDown's but naming the
    ''' ReportGraphSetting table.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Set after the base constructor returns, in the same order as in the drill-down wrapper.
        Me.Table = "ReportGraphSetting"
    End Sub

    ''' <summary>
    ''' Constructor with a condition; all arguments pass unchanged to the base constructor before
    ''' the table name is set.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportGraphSetting"
    End Sub

    ''' <summary>
    ''' Loads the current reader row into the backing fields, skipping NULL columns and bypassing
    ''' the setters, so nothing is recorded in DirtyFields or AssignmentParams. Every listed column
    ''' must be present in the result set.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("ReportId")) = False Then
                ' ReportId is read first, but the order has no effect: each column is looked up by
                ' name.
                m_ReportId = CInt(Reader.GetValue(Reader.GetOrdinal("ReportId")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("SelectMode")) = False Then
                m_SelectMode = CStr(Reader.GetValue(Reader.GetOrdinal("SelectMode")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("XAxisFields")) = False Then
                m_XAxisFields = CStr(Reader.GetValue(Reader.GetOrdinal("XAxisFields")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("YAxisFields")) = False Then
                m_YAxisFields = CStr(Reader.GetValue(Reader.GetOrdinal("YAxisFields")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DefaultXAxisSetting")) = False Then
                m_DefaultXAxisSetting = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultXAxisSetting")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("DefaultYAxisSetting")) = False Then
                m_DefaultYAxisSetting = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultYAxisSetting")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("UserXAxisSetting")) = False Then
                m_UserXAxisSetting = CStr(Reader.GetValue(Reader.GetOrdinal("UserXAxisSetting")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("UserYAxisSetting")) = False Then
                m_UserYAxisSetting = CStr(Reader.GetValue(Reader.GetOrdinal("UserYAxisSetting")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ToSearch")) = False Then
                m_ToSearch = CStr(Reader.GetValue(Reader.GetOrdinal("ToSearch")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("LastViewed")) = False Then
                ' CBool turns any non-zero number into True and zero into False, so a bit value of
                ' 1 gives True; a string value must be "True", "False" or numeric text, or CBool
                ' throws InvalidCastException.
                m_LastViewed = CBool(Reader.GetValue(Reader.GetOrdinal("LastViewed")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ChartType")) = False Then
                m_ChartType = CStr(Reader.GetValue(Reader.GetOrdinal("ChartType")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("Color")) = False Then
                m_Color = CStr(Reader.GetValue(Reader.GetOrdinal("Color")))
            End If
            If Reader.IsDBNull(Reader.GetOrdinal("ShowValue")) = False Then
                m_ShowValue = CStr(Reader.GetValue(Reader.GetOrdinal("ShowValue")))
            End If
        Catch ex As Exception
            ' Failures propagate as in the drill-down loader; fields set before the failing column
            ' keep their new values.
            Throw ex
        End Try
    End Sub

End Class
