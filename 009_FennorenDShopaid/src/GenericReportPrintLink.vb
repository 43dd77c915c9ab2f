' Maps one row of the ReportPrintLink table onto typed members of an abstract class built on
' Fennoren.GenericWrapper, which derived classes create through the protected constructors. The
' constructors store the table name once the base constructor has run. Column values reach the
' private fields through SetFieldValuesToFieldMembers, which reads a data reader's current row.
' Each property setter writes its field and also records the change in the inherited DirtyFields
' and AssignmentParams collections. Every getter and setter works only while IsAffected is False
' and throws NoCurrentReportPrintLinkException otherwise, and Option Strict Off lets the reader's
' Object values be assigned to Integer, String and Boolean fields through runtime conversion.
Option Strict Off
Option Explicit On

<Serializable()> Public MustInherit Class GenericReportPrintLink
    Inherits Fennoren.GenericWrapper

    ''' <summary>
    ''' The setters and SetFieldValuesToFieldMembers both write these backing fields, but the loader
    ''' bypasses DirtyFields and AssignmentParams, so values read from a row are not recorded as
    ''' changes.
    ''' </summary>
    Private m_ReportId As Integer
    Private m_PrintId As Integer
    Private m_PrintName As String
    Private m_LinkReportId As Integer
    Private m_LinkReportMode As String
    Private m_OrderCol As Integer
    Private m_IsVisible As Boolean
    Private m_DefaultFormat As Integer

    Public Property ReportId() As Integer
        Get
            If Me.IsAffected = False Then Return Me.m_ReportId
            Throw New NoCurrentReportPrintLinkException
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                ' If ExpressionParams already holds this parameter key, a plain assignment is
                ' refused, and the throw happens before the field or either collection is touched,
                ' so the object is left as it was.
                If Me.ExpressionParams.ContainsKey("@param_ReportId") Then Throw New ExpressionFoundException("ReportId")
                Me.m_ReportId = value
                ' DirtyFields is keyed by the column name and AssignmentParams by "@param_" plus
                ' that name; because both are assigned through Item rather than Add, setting
                ' ReportId to 4 and then to 9 leaves one dirty entry and "@param_ReportId" holding
                ' 9.
                Me.DirtyFields.Item("ReportId") = "ReportId"
                Me.AssignmentParams.Item("@param_ReportId") = value
            Else
                Throw New NoCurrentReportPrintLinkException
            End If
        End Set
    End Property

    Public Property PrintId() As Integer
        Get
            If Me.IsAffected = False Then Return Me.m_PrintId
            Throw New NoCurrentReportPrintLinkException
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PrintId") Then Throw New ExpressionFoundException("PrintId")
                Me.m_PrintId = value
                Me.DirtyFields.Item("PrintId") = "PrintId"
                Me.AssignmentParams.Item("@param_PrintId") = value
            Else
                Throw New NoCurrentReportPrintLinkException
            End If
        End Set
    End Property

    Public Property PrintName() As String
        Get
            If Me.IsAffected = False Then Return Me.m_PrintName
            Throw New NoCurrentReportPrintLinkException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_PrintName") Then Throw New ExpressionFoundException("PrintName")
                Me.m_PrintName = value
                Me.DirtyFields.Item("PrintName") = "PrintName"
                Me.AssignmentParams.Item("@param_PrintName") = value
            Else
                Throw New NoCurrentReportPrintLinkException
            End If
        End Set
    End Property

    Public Property LinkReportId() As Integer
        Get
            If Me.IsAffected = False Then Return Me.m_LinkReportId
            Throw New NoCurrentReportPrintLinkException
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LinkReportId") Then Throw New ExpressionFoundException("LinkReportId")
                Me.m_LinkReportId = value
                Me.DirtyFields.Item("LinkReportId") = "LinkReportId"
                Me.AssignmentParams.Item("@param_LinkReportId") = value
            Else
                Throw New NoCurrentReportPrintLinkException
            End If
        End Set
    End Property

    Public Property LinkReportMode() As String
        Get
            If Me.IsAffected = False Then Return Me.m_LinkReportMode
            Throw New NoCurrentReportPrintLinkException
        End Get
        Set(ByVal value As String)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_LinkReportMode") Then Throw New ExpressionFoundException("LinkReportMode")
                Me.m_LinkReportMode = value
                Me.DirtyFields.Item("LinkReportMode") = "LinkReportMode"
                Me.AssignmentParams.Item("@param_LinkReportMode") = value
            Else
                Throw New NoCurrentReportPrintLinkException
            End If
        End Set
    End Property

    Public Property OrderCol() As Integer
        Get
            If Me.IsAffected = False Then Return Me.m_OrderCol
            Throw New NoCurrentReportPrintLinkException
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_OrderCol") Then Throw New ExpressionFoundException("OrderCol")
                Me.m_OrderCol = value
                Me.DirtyFields.Item("OrderCol") = "OrderCol"
                Me.AssignmentParams.Item("@param_OrderCol") = value
            Else
                Throw New NoCurrentReportPrintLinkException
            End If
        End Set
    End Property

    Public Property IsVisible() As Boolean
        Get
            If Me.IsAffected = False Then Return Me.m_IsVisible
            Throw New NoCurrentReportPrintLinkException
        End Get
        Set(ByVal value As Boolean)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_IsVisible") Then Throw New ExpressionFoundException("IsVisible")
                Me.m_IsVisible = value
                Me.DirtyFields.Item("IsVisible") = "IsVisible"
                Me.AssignmentParams.Item("@param_IsVisible") = value
            Else
                Throw New NoCurrentReportPrintLinkException
            End If
        End Set
    End Property

    Public Property DefaultFormat() As Integer
        Get
            If Me.IsAffected = False Then Return Me.m_DefaultFormat
            Throw New NoCurrentReportPrintLinkException
        End Get
        Set(ByVal value As Integer)
            If Me.IsAffected = False Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultFormat") Then Throw New ExpressionFoundException("DefaultFormat")
                Me.m_DefaultFormat = value
                Me.DirtyFields.Item("DefaultFormat") = "DefaultFormat"
                Me.AssignmentParams.Item("@param_DefaultFormat") = value
            Else
                Throw New NoCurrentReportPrintLinkException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Table is assigned after MyBase.New returns, so it holds "ReportPrintLink" for any later call
    ''' but not while the base constructor itself is running.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ReportPrintLink"
    End Sub

    ''' <summary>
    ''' Passes the Condition string, connection, transaction and lock flag to the base unchanged,
    ''' then sets the table name in the same way as the other constructor.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportPrintLink"
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the backing fields by column name, so the reader must
    ''' already be positioned on a row and must expose all eight columns; GetOrdinal raises
    ''' IndexOutOfRangeException for a name it does not find.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A DBNull column is skipped and its field keeps its previous value, so on a fresh
            ' instance a NULL PrintName stays Nothing and a NULL OrderCol stays 0.
            If Reader.IsDBNull(Reader.GetOrdinal("ReportId")) = False Then Me.m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
            If Reader.IsDBNull(Reader.GetOrdinal("PrintId")) = False Then Me.m_PrintId = Reader.GetValue(Reader.GetOrdinal("PrintId"))
            If Reader.IsDBNull(Reader.GetOrdinal("PrintName")) = False Then Me.m_PrintName = Reader.GetValue(Reader.GetOrdinal("PrintName"))
            If Reader.IsDBNull(Reader.GetOrdinal("LinkReportId")) = False Then Me.m_LinkReportId = Reader.GetValue(Reader.GetOrdinal("LinkReportId"))
            If Reader.IsDBNull(Reader.GetOrdinal("LinkReportMode")) = False Then Me.m_LinkReportMode = Reader.GetValue(Reader.GetOrdinal("LinkReportMode"))
            If Reader.IsDBNull(Reader.GetOrdinal("OrderCol")) = False Then Me.m_OrderCol = Reader.GetValue(Reader.GetOrdinal("OrderCol"))
            ' Under Option Strict Off a numeric column converts implicitly, so 0 gives False and
            ' any other number gives True; a value that cannot convert raises
            ' InvalidCastException, and DefaultFormat after it is then not set.
            If Reader.IsDBNull(Reader.GetOrdinal("IsVisible")) = False Then Me.m_IsVisible = Reader.GetValue(Reader.GetOrdinal("IsVisible"))
            If Reader.IsDBNull(Reader.GetOrdinal("DefaultFormat")) = False Then Me.m_DefaultFormat = Reader.GetValue(Reader.GetOrdinal("DefaultFormat"))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
