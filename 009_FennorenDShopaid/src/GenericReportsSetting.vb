' Holds one row of the ReportsSettings table as typed members of an abstract class derived from
' Fennoren.GenericWrapper, which derived classes instantiate through the protected constructors.
' Loading and editing follow two separate paths. SetFieldValuesToFieldMembers fills the private
' fields straight from a data reader's current row, while the public setters change a field and
' register the change in the inherited DirtyFields and AssignmentParams collections, under the
' column name and an "@param_" key. All nine properties refuse access unless IsAffected is False,
' throwing NoCurrentReportsSettingException from both getter and setter. A setter also refuses a
' value when ExpressionParams already contains its parameter key, and Option Strict Off allows the
' reader's Object values to be converted to the field types at run time.
Option Strict Off
Option Explicit On

<Serializable()> Public MustInherit Class GenericReportsSetting
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' The fields start at their type defaults (0, Nothing, False) until a row is loaded or a
    ''' setter runs; the loader writes them without marking them dirty, so only setter calls show up
    ''' in DirtyFields.
    ''' </summary>
    Private m_ReportId As Integer
    Private m_ReportName As String
    Private m_ReportTitle As String
    Private m_Parameters As String
    Private m_AutolistParameters As String
    Private m_DefaultValue As String
    Private m_DrillDownLink As Integer
    Private m_IsAutoLoad As Boolean
    Private m_AutoListOrderBy As Boolean

    Public Property ReportId() As Integer
        Get
            If Me.IsAffected = False Then Return Me.m_ReportId
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                ' This check runs before anything changes, so an ExpressionFoundException naming
                ' ReportId leaves the field, DirtyFields and AssignmentParams exactly as they
                ' were.
                If Me.ExpressionParams.ContainsKey("@param_ReportId") Then Throw New ExpressionFoundException("ReportId")
                Me.m_ReportId = value
                Me.DirtyFields.Item("ReportId") = "ReportId"
                Me.AssignmentParams.Item("@param_ReportId") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    Public Property ReportName() As String
        Get
            If Me.IsAffected = False Then Return Me.m_ReportName
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReportName") Then Throw New ExpressionFoundException("ReportName")
                Me.m_ReportName = value
                Me.DirtyFields.Item("ReportName") = "ReportName"
                Me.AssignmentParams.Item("@param_ReportName") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    Public Property ReportTitle() As String
        Get
            If Me.IsAffected = False Then Return Me.m_ReportTitle
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_ReportTitle") Then Throw New ExpressionFoundException("ReportTitle")
                Me.m_ReportTitle = value
                ' The dirty entry uses the column name as both key and value; for example, setting
                ' ReportTitle to "Sales" and then to "Stock" leaves a single
                ' DirtyFields("ReportTitle") entry equal to "ReportTitle", and
                ' AssignmentParams("@param_ReportTitle") equal to "Stock".
                Me.DirtyFields.Item("ReportTitle") = "ReportTitle"
                Me.AssignmentParams.Item("@param_ReportTitle") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    Public Property Parameters() As String
        Get
            If Me.IsAffected = False Then Return Me.m_Parameters
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_Parameters") Then Throw New ExpressionFoundException("Parameters")
                Me.m_Parameters = value
                Me.DirtyFields.Item("Parameters") = "Parameters"
                ' A Nothing value is stored as it is in both the field and AssignmentParams,
                ' because the setter neither checks nor converts it.
                Me.AssignmentParams.Item("@param_Parameters") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    Public Property AutolistParameters() As String
        Get
            If Me.IsAffected = False Then Return Me.m_AutolistParameters
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AutolistParameters") Then Throw New ExpressionFoundException("AutolistParameters")
                Me.m_AutolistParameters = value
                Me.DirtyFields.Item("AutolistParameters") = "AutolistParameters"
                Me.AssignmentParams.Item("@param_AutolistParameters") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    Public Property DefaultValue() As String
        Get
            If Me.IsAffected = False Then Return Me.m_DefaultValue
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultValue") Then Throw New ExpressionFoundException("DefaultValue")
                Me.m_DefaultValue = value
                Me.DirtyFields.Item("DefaultValue") = "DefaultValue"
                Me.AssignmentParams.Item("@param_DefaultValue") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    Public Property DrillDownLink() As Integer
        Get
            If Me.IsAffected = False Then Return Me.m_DrillDownLink
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DrillDownLink") Then Throw New ExpressionFoundException("DrillDownLink")
                ' The Integer gets no range check, so 0 or a negative number is recorded like any
                ' other value.
                Me.m_DrillDownLink = value
                Me.DirtyFields.Item("DrillDownLink") = "DrillDownLink"
                Me.AssignmentParams.Item("@param_DrillDownLink") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    Public Property IsAutoLoad() As Boolean
        Get
            If Me.IsAffected = False Then Return Me.m_IsAutoLoad
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsAutoLoad") Then Throw New ExpressionFoundException("IsAutoLoad")
                Me.m_IsAutoLoad = value
                Me.DirtyFields.Item("IsAutoLoad") = "IsAutoLoad"
                Me.AssignmentParams.Item("@param_IsAutoLoad") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    Public Property AutoListOrderBy() As Boolean
        Get
            If Me.IsAffected = False Then Return Me.m_AutoListOrderBy
            Throw New NoCurrentReportsSettingException
        End Get
        Set(ByVal value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_AutoListOrderBy") Then Throw New ExpressionFoundException("AutoListOrderBy")
                Me.m_AutoListOrderBy = value
                Me.DirtyFields.Item("AutoListOrderBy") = "AutoListOrderBy"
                Me.AssignmentParams.Item("@param_AutoListOrderBy") = value
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    ''' <summary>
    ''' The table name is assigned only after MyBase.New has returned, so it is not yet
    ''' "ReportsSettings" while the base constructor runs.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ReportsSettings"
    End Sub

    ''' <summary>
    ''' Passes Condition, Connection, Transaction and IsLockRequired to the base unchanged, with
    ''' Transaction defaulting to Nothing and IsLockRequired to False.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportsSettings"
    End Sub

    ''' <summary>
    ''' Reads the nine columns by name from the reader's current row, so column order in the result
    ''' does not matter, but every column must be present and the reader must already be on a row;
    ''' GetOrdinal raises IndexOutOfRangeException for a missing name.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            If Reader.IsDBNull(Reader.GetOrdinal("ReportId")) = False Then Me.m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
            If Reader.IsDBNull(Reader.GetOrdinal("ReportName")) = False Then Me.m_ReportName = Reader.GetValue(Reader.GetOrdinal("ReportName"))
            If Reader.IsDBNull(Reader.GetOrdinal("ReportTitle")) = False Then Me.m_ReportTitle = Reader.GetValue(Reader.GetOrdinal("ReportTitle"))
            If Reader.IsDBNull(Reader.GetOrdinal("Parameters")) = False Then Me.m_Parameters = Reader.GetValue(Reader.GetOrdinal("Parameters"))
            If Reader.IsDBNull(Reader.GetOrdinal("AutolistParameters")) = False Then Me.m_AutolistParameters = Reader.GetValue(Reader.GetOrdinal("AutolistParameters"))
            ' A NULL column leaves its field untouched rather than resetting it, so after a reload
            ' a NULL DefaultValue still shows whatever string the field held before.
            If Reader.IsDBNull(Reader.GetOrdinal("DefaultValue")) = False Then Me.m_DefaultValue = Reader.GetValue(Reader.GetOrdinal("DefaultValue"))
            If Reader.IsDBNull(Reader.GetOrdinal("DrillDownLink")) = False Then Me.m_DrillDownLink = Reader.GetValue(Reader.GetOrdinal("DrillDownLink"))
            ' With Option Strict Off the Boolean fields take any value the runtime can convert, so
            ' an integer 1 becomes True and 0 becomes False; an unconvertible value raises
            ' InvalidCastException.
            If Reader.IsDBNull(Reader.GetOrdinal("IsAutoLoad")) = False Then Me.m_IsAutoLoad = Reader.GetValue(Reader.GetOrdinal("IsAutoLoad"))
            If Reader.IsDBNull(Reader.GetOrdinal("AutoListOrderBy")) = False Then Me.m_AutoListOrderBy = Reader.GetValue(Reader.GetOrdinal("AutoListOrderBy"))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
