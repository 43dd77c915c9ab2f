' Maps one row of the ReportsSettings table to an object with eleven typed properties, each backed
' by a private field. Values enter in one of two ways. SetFieldValuesToFieldMembers copies the
' non-NULL columns from an open IDataReader. Each setter stores the value, marks the column in
' DirtyFields and queues the value in AssignmentParams under an "@param_" name. Every getter and
' setter first checks IsAffected and throws NoCurrentReportsSettingException when it is True, and
' a setter also refuses a column already held in ExpressionParams.
Option Strict On
Option Explicit On

Imports System.Data
Imports Fennoren.Win.Shopaid.Exceptions
Imports System.Linq.Expressions

'''<summary>
''' Generic class for ReportsSetting object.
'''</summary>
<Serializable()> _
Public MustInherit Class GenericReportsSetting
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' These fields are the only storage behind the properties. A fresh object holds 0, False or
    ''' Nothing until a setter or the reader fills them, and a NULL column leaves a field at
    ''' whatever it held before.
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
    Private m_SplitReport As Boolean
    Private m_PivotSp As String

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: ReportId
    '''</summary>
    Public Property ReportId() As Integer
        Get
            ' Reads are blocked the same way as writes: while IsAffected is True, the getter
            ' throws NoCurrentReportsSettingException instead of returning the backing value.
            If Not IsAffected Then
                Return m_ReportId
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                ' A column already registered in ExpressionParams under its "@param_" key cannot
                ' also take a plain value. The setter throws ExpressionFoundException naming the
                ' column and leaves the field and both collections unchanged.
                If ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                Else
                    m_ReportId = value
                    ' DirtyFields gets the column name and AssignmentParams gets the value under
                    ' the matching parameter name. Repeated assignments to ReportId always target
                    ' the same two keys, "ReportId" and "@param_ReportId".
                    DirtyFields.Item("ReportId") = "ReportId"
                    AssignmentParams.Item("@param_ReportId") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: ReportName
    '''</summary>
    Public Property ReportName() As String
        Get
            If Not IsAffected Then
                Return m_ReportName
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As String)
            ' String properties follow the same pattern. The setter accepts Nothing, then stores
            ' and queues it like any other value.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReportName") Then
                    Throw New ExpressionFoundException("ReportName")
                Else
                    m_ReportName = value
                    DirtyFields.Item("ReportName") = "ReportName"
                    AssignmentParams.Item("@param_ReportName") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: ReportTitle
    '''</summary>
    Public Property ReportTitle() As String
        Get
            If Not IsAffected Then
                Return m_ReportTitle
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_ReportTitle") Then
                    Throw New ExpressionFoundException("ReportTitle")
                Else
                    m_ReportTitle = value
                    DirtyFields.Item("ReportTitle") = "ReportTitle"
                    AssignmentParams.Item("@param_ReportTitle") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: Parameters
    '''</summary>
    Public Property Parameters() As String
        Get
            If Not IsAffected Then
                Return m_Parameters
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_Parameters") Then
                    Throw New ExpressionFoundException("Parameters")
                Else
                    m_Parameters = value
                    DirtyFields.Item("Parameters") = "Parameters"
                    AssignmentParams.Item("@param_Parameters") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: AutolistParameters
    '''</summary>
    Public Property AutolistParameters() As String
        Get
            If Not IsAffected Then
                Return m_AutolistParameters
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutolistParameters") Then
                    Throw New ExpressionFoundException("AutolistParameters")
                Else
                    m_AutolistParameters = value
                    DirtyFields.Item("AutolistParameters") = "AutolistParameters"
                    AssignmentParams.Item("@param_AutolistParameters") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: DefaultValue
    '''</summary>
    Public Property DefaultValue() As String
        Get
            If Not IsAffected Then
                Return m_DefaultValue
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As String)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DefaultValue") Then
                    Throw New ExpressionFoundException("DefaultValue")
                Else
                    m_DefaultValue = value
                    DirtyFields.Item("DefaultValue") = "DefaultValue"
                    AssignmentParams.Item("@param_DefaultValue") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: DrillDownLink
    '''</summary>
    Public Property DrillDownLink() As Integer
        Get
            ' An Integer property cannot hold Nothing, so on a fresh object whose row had a NULL
            ' DrillDownLink this getter returns 0.
            If Not IsAffected Then
                Return m_DrillDownLink
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As Integer)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_DrillDownLink") Then
                    Throw New ExpressionFoundException("DrillDownLink")
                Else
                    m_DrillDownLink = value
                    DirtyFields.Item("DrillDownLink") = "DrillDownLink"
                    AssignmentParams.Item("@param_DrillDownLink") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: IsAutoLoad
    '''</summary>
    Public Property IsAutoLoad() As Boolean
        Get
            ' The Boolean properties share this shape. A NULL column read into a fresh object
            ' reports False, which cannot be told apart from a stored False.
            If Not IsAffected Then
                Return m_IsAutoLoad
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_IsAutoLoad") Then
                    Throw New ExpressionFoundException("IsAutoLoad")
                Else
                    m_IsAutoLoad = value
                    DirtyFields.Item("IsAutoLoad") = "IsAutoLoad"
                    AssignmentParams.Item("@param_IsAutoLoad") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: AutoListOrderBy
    '''</summary>
    Public Property AutoListOrderBy() As Boolean
        Get
            If Not IsAffected Then
                Return m_AutoListOrderBy
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_AutoListOrderBy") Then
                    Throw New ExpressionFoundException("AutoListOrderBy")
                Else
                    m_AutoListOrderBy = value
                    DirtyFields.Item("AutoListOrderBy") = "AutoListOrderBy"
                    AssignmentParams.Item("@param_AutoListOrderBy") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: SplitReport
    '''</summary>
    Public Property SplitReport() As Boolean
        Get
            If Not IsAffected Then
                Return m_SplitReport
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_SplitReport") Then
                    Throw New ExpressionFoundException("SplitReport")
                Else
                    m_SplitReport = value
                    DirtyFields.Item("SplitReport") = "SplitReport"
                    AssignmentParams.Item("@param_SplitReport") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Accessor for underlying property in table: ReportsSettings Field: PivotSp
    '''</summary>
    Public Property PivotSp() As String
        Get
            If Not IsAffected Then
                Return m_PivotSp
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Get
        Set(ByVal value As String)
            ' This is the same guard, expression check and dirty-marking sequence as every other
            ' setter, applied to PivotSp.
            If Not IsAffected Then
                If ExpressionParams.ContainsKey("@param_PivotSp") Then
                    Throw New ExpressionFoundException("PivotSp")
                Else
                    m_PivotSp = value
                    DirtyFields.Item("PivotSp") = "PivotSp"
                    AssignmentParams.Item("@param_PivotSp") = value
                End If
            Else
                Throw New NoCurrentReportsSettingException
            End If
        End Set
    End Property

    '''<summary>
    ''' Constructor for ReportsSetting, creates object for new record.
    '''</summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' This constructor is used for a new record. Nothing is read here, so every backing field
        ' keeps its default until a setter runs.
        MyBase.New(Connection, Transaction)
        Table = "ReportsSettings"
    End Sub

    '''<summary>
    ''' Constructor for ReportsSetting, using the condition to retrieve an existing record and populate the object's properties.
    '''</summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition, Transaction and IsLockRequired pass unchanged to the base constructor, and
        ' this body only names the table.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Table = "ReportsSettings"
    End Sub

    '''<summary>
    ''' Populates object properties with the contents of an active IDataReader.
    '''</summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        'Reader.GetOrdinal(String columnName) - returns the column index of the given columnName
        'Reader.IsDBNull(int colIndex) - checks if the field value is NULL
        'Reader.GetValue(int colIndex) - returns the value of the field given the column index.

        Try
            ' Each column is looked up by name twice, once for the NULL test and once to read it,
            ' and a NULL skips the assignment. CInt rounds a non-integral numeric value to the
            ' nearest even integer, so a stored 2.5 becomes 2 and 3.5 becomes 4.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then m_ReportId = CInt(Reader.GetValue(Reader.GetOrdinal("ReportId")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportName")) Then m_ReportName = CStr(Reader.GetValue(Reader.GetOrdinal("ReportName")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportTitle")) Then m_ReportTitle = CStr(Reader.GetValue(Reader.GetOrdinal("ReportTitle")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("Parameters")) Then m_Parameters = CStr(Reader.GetValue(Reader.GetOrdinal("Parameters")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutolistParameters")) Then m_AutolistParameters = CStr(Reader.GetValue(Reader.GetOrdinal("AutolistParameters")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultValue")) Then m_DefaultValue = CStr(Reader.GetValue(Reader.GetOrdinal("DefaultValue")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrillDownLink")) Then m_DrillDownLink = CInt(Reader.GetValue(Reader.GetOrdinal("DrillDownLink")))
            ' CBool turns a numeric column into True for any nonzero value, so 0 gives False while
            ' 1 or -1 gives True.
            If Not Reader.IsDBNull(Reader.GetOrdinal("IsAutoLoad")) Then m_IsAutoLoad = CBool(Reader.GetValue(Reader.GetOrdinal("IsAutoLoad")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("AutoListOrderBy")) Then m_AutoListOrderBy = CBool(Reader.GetValue(Reader.GetOrdinal("AutoListOrderBy")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitReport")) Then m_SplitReport = CBool(Reader.GetValue(Reader.GetOrdinal("SplitReport")))
            If Not Reader.IsDBNull(Reader.GetOrdinal("PivotSp")) Then m_PivotSp = CStr(Reader.GetValue(Reader.GetOrdinal("PivotSp")))
        Catch ex As System.IndexOutOfRangeException
            ' A missing column makes GetOrdinal throw IndexOutOfRangeException. The reader is
            ' closed and the error becomes an ApplicationException whose text joins that
            ' exception's message with Table. Columns assigned before the failure keep their new
            ' values.
            Reader.Close()
            Throw New ApplicationException("The Field " & ex.Message & " does not exist" & " in table " & Table)
        Catch ex As System.Exception
            ' Any other failure, such as an InvalidCastException from CInt on non-numeric text,
            ' also closes the reader before being rethrown, so the caller cannot keep reading from
            ' it.
            Reader.Close()
            Throw ex
        End Try
    End Sub

End Class
