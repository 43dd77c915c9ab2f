' Exposes the columns of the ReportAction table as typed properties on top of the row-handling
' state inherited from GenericWrapper. Values reach the private fields by two paths.
' SetFieldValuesToFieldMembers copies them straight from a data reader. Each property setter
' stores the value, records the column in DirtyFields and records its value in AssignmentParams
' under "@param_" plus the column name. Every getter and setter first checks the inherited
' IsAffected flag and throws NoCurrentReportActionException when it is set. A setter also refuses
' a column that already has an entry in ExpressionParams. The class is MustInherit, so only a
' derived type can be constructed.
Option Strict Off
Option Explicit On

''' <summary>
''' Serializable marks the instance fields of this class, including all the m_ backing fields, for
''' .NET serialization.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericReportAction
    Inherits GenericWrapper
    ''' <summary>
    ''' Backing fields, one per ReportAction column. Until a reader or a setter fills them they hold
    ''' the type defaults (0, Nothing or False), and a database NULL leaves them untouched because
    ''' the reader loop skips it.
    ''' </summary>
    Private m_ReportId As Integer
    Private m_SelectMode As String
    Private m_ProcName As String
    Private m_GroupColumns As String
    Private m_DefaultColumnWidth As String
    Private m_ColumnWidth As String
    Private m_FormatColumn As String
    Private m_PrintId As Integer
    Private m_SummaryColumns As String
    Private m_DrillDownLink As Integer
    Private m_SkipColumns As String
    Private m_SummaryRows As String
    Private m_SummaryRowsVisible As String
    Private m_SplitReport As Boolean
    Private m_SplitSkipColumns As String
    Private m_chk4LetterFormat As Integer
    Private m_FixedFooter As String

    ''' <summary>
    ''' Builds a wrapper bound to the connection and optional transaction. Table is set only after
    ''' MyBase.New returns, so anything the base constructor does runs before Table names
    ''' ReportAction.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ReportAction"
    End Sub
    ''' <summary>
    ''' Passes the row condition, connection, optional transaction and lock flag through to
    ''' GenericWrapper, then names the ReportAction table. How the condition is applied and whether
    ''' a lock is taken is left to the base class.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportAction"
    End Sub
    ''' <summary>
    ''' ReportId shows the pattern every property here follows. The getter returns the backing
    ''' field, and the setter updates the field, the dirty list and the assignment parameter
    ''' together. Only SetFieldValuesToFieldMembers writes the fields without that tracking.
    ''' </summary>
    Public Property ReportId() As Integer
        Get
            ' While IsAffected is True, both reading and writing throw, so callers must check or
            ' catch before touching any property in that state.
            If Not Me.IsAffected Then
                Return m_ReportId
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                ' A column already bound to an expression in ExpressionParams cannot also take a
                ' plain value. This check comes first, so on this exception the field, DirtyFields
                ' and AssignmentParams are all left unchanged.
                If Me.ExpressionParams.ContainsKey("@param_ReportId") Then
                    Throw New ExpressionFoundException("ReportId")
                End If
                m_ReportId = Value
                ' The entry is keyed by the column name, with the name itself as the value, so a
                ' column assigned several times is written under the same key each time.
                Me.DirtyFields("ReportId") = "ReportId"

                ' The parameter name is "@param_" plus the column name, e.g. "@param_ReportId".
                ' The ExpressionParams check above looks for that same name, so a column cannot
                ' take a plain value once it has an expression.
                Me.AssignmentParams.Item("@param_ReportId") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SelectMode and the other String properties accept Nothing, which is stored, marked dirty and
    ''' placed in AssignmentParams like any other value.
    ''' </summary>
    Public Property SelectMode() As String
        Get
            If Not Me.IsAffected Then
                Return m_SelectMode
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SelectMode") Then
                    Throw New ExpressionFoundException("SelectMode")
                End If
                m_SelectMode = Value
                Me.DirtyFields("SelectMode") = "SelectMode"

                Me.AssignmentParams.Item("@param_SelectMode") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property ProcName() As String
        Get
            If Not Me.IsAffected Then
                Return m_ProcName
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ProcName") Then
                    Throw New ExpressionFoundException("ProcName")
                End If
                m_ProcName = Value
                Me.DirtyFields("ProcName") = "ProcName"

                Me.AssignmentParams.Item("@param_ProcName") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property GroupColumns() As String
        Get
            If Not Me.IsAffected Then
                Return m_GroupColumns
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GroupColumns") Then
                    Throw New ExpressionFoundException("GroupColumns")
                End If
                ' No comparison with the current value is made, so assigning GroupColumns its
                ' present value still marks it dirty and rewrites its parameter.
                m_GroupColumns = Value
                Me.DirtyFields("GroupColumns") = "GroupColumns"

                Me.AssignmentParams.Item("@param_GroupColumns") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property DefaultColumnWidth() As String
        Get
            If Not Me.IsAffected Then
                ' The getter never consults DirtyFields or AssignmentParams. It returns whatever
                ' the setter or the reader loop last stored in the field.
                Return m_DefaultColumnWidth
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DefaultColumnWidth") Then
                    Throw New ExpressionFoundException("DefaultColumnWidth")
                End If
                m_DefaultColumnWidth = Value
                Me.DirtyFields("DefaultColumnWidth") = "DefaultColumnWidth"

                Me.AssignmentParams.Item("@param_DefaultColumnWidth") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property ColumnWidth() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColumnWidth
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ColumnWidth") Then
                    Throw New ExpressionFoundException("ColumnWidth")
                End If
                m_ColumnWidth = Value
                Me.DirtyFields("ColumnWidth") = "ColumnWidth"

                Me.AssignmentParams.Item("@param_ColumnWidth") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property FormatColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_FormatColumn
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FormatColumn") Then
                    Throw New ExpressionFoundException("FormatColumn")
                End If
                m_FormatColumn = Value
                Me.DirtyFields("FormatColumn") = "FormatColumn"

                Me.AssignmentParams.Item("@param_FormatColumn") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' PrintId is an Integer, so it reads 0 until it is set. A NULL column keeps whatever the field
    ''' already held, so a value of 0 does not show whether the column was NULL.
    ''' </summary>
    Public Property PrintId() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_PrintId
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_PrintId") Then
                    Throw New ExpressionFoundException("PrintId")
                End If
                m_PrintId = Value
                Me.DirtyFields("PrintId") = "PrintId"

                Me.AssignmentParams.Item("@param_PrintId") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property SummaryColumns() As String
        Get
            If Not Me.IsAffected Then
                Return m_SummaryColumns
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SummaryColumns") Then
                    Throw New ExpressionFoundException("SummaryColumns")
                End If
                m_SummaryColumns = Value
                Me.DirtyFields("SummaryColumns") = "SummaryColumns"

                Me.AssignmentParams.Item("@param_SummaryColumns") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property DrillDownLink() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_DrillDownLink
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DrillDownLink") Then
                    Throw New ExpressionFoundException("DrillDownLink")
                End If
                m_DrillDownLink = Value
                Me.DirtyFields("DrillDownLink") = "DrillDownLink"

                Me.AssignmentParams.Item("@param_DrillDownLink") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property SkipColumns() As String
        Get
            If Not Me.IsAffected Then
                Return m_SkipColumns
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SkipColumns") Then
                    Throw New ExpressionFoundException("SkipColumns")
                End If
                m_SkipColumns = Value
                Me.DirtyFields("SkipColumns") = "SkipColumns"

                Me.AssignmentParams.Item("@param_SkipColumns") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property SummaryRows() As String
        Get
            If Not Me.IsAffected Then
                Return m_SummaryRows
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SummaryRows") Then
                    Throw New ExpressionFoundException("SummaryRows")
                End If
                m_SummaryRows = Value
                Me.DirtyFields("SummaryRows") = "SummaryRows"

                Me.AssignmentParams.Item("@param_SummaryRows") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property SummaryRowsVisible() As String
        Get
            If Not Me.IsAffected Then
                Return m_SummaryRowsVisible
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SummaryRowsVisible") Then
                    Throw New ExpressionFoundException("SummaryRowsVisible")
                End If
                m_SummaryRowsVisible = Value
                Me.DirtyFields("SummaryRowsVisible") = "SummaryRowsVisible"

                Me.AssignmentParams.Item("@param_SummaryRowsVisible") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SplitReport is a Boolean, so its AssignmentParams entry holds a Boolean value rather than a
    ''' string.
    ''' </summary>
    Public Property SplitReport() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_SplitReport
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SplitReport") Then
                    Throw New ExpressionFoundException("SplitReport")
                End If
                m_SplitReport = Value
                Me.DirtyFields("SplitReport") = "SplitReport"

                Me.AssignmentParams.Item("@param_SplitReport") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    Public Property SplitSkipColumns() As String
        Get
            If Not Me.IsAffected Then
                Return m_SplitSkipColumns
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SplitSkipColumns") Then
                    Throw New ExpressionFoundException("SplitSkipColumns")
                End If
                m_SplitSkipColumns = Value
                Me.DirtyFields("SplitSkipColumns") = "SplitSkipColumns"

                Me.AssignmentParams.Item("@param_SplitSkipColumns") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The property name, the DirtyFields key, the parameter suffix and the reader column all use
    ''' the same spelling, chk4LetterFormat. Changing one of them without the others breaks the
    ''' pairing between them.
    ''' </summary>
    Public Property chk4LetterFormat() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_chk4LetterFormat
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_chk4LetterFormat") Then
                    Throw New ExpressionFoundException("chk4LetterFormat")
                End If
                m_chk4LetterFormat = Value
                Me.DirtyFields("chk4LetterFormat") = "chk4LetterFormat"

                Me.AssignmentParams.Item("@param_chk4LetterFormat") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' FixedFooter is the last column in the list. Adding a column needs a field, a property in
    ''' this shape and a matching block in SetFieldValuesToFieldMembers.
    ''' </summary>
    Public Property FixedFooter() As String
        Get
            If Not Me.IsAffected Then
                Return m_FixedFooter
            Else
                Throw New NoCurrentReportActionException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_FixedFooter") Then
                    Throw New ExpressionFoundException("FixedFooter")
                End If
                m_FixedFooter = Value
                Me.DirtyFields("FixedFooter") = "FixedFooter"

                Me.AssignmentParams.Item("@param_FixedFooter") = Value

            Else
                Throw New NoCurrentReportActionException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies the reader's current row into the backing fields by column name, without touching
    ''' DirtyFields, AssignmentParams or IsAffected, so this step leaves no pending changes. The
    ''' reader must already be on a row and must expose a column for each of the seventeen names.
    ''' Overridable lets a derived class extend the load.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            ' GetOrdinal is called twice per column, once for the NULL test and once for the read.
            ' A NULL keeps the field's earlier value instead of resetting it, so reloading a row
            ' whose column has become NULL leaves the old value in place.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then
                ' Option Strict Off lets the Object returned by GetValue convert implicitly to the
                ' field type at run time. A value that cannot convert, such as text in an Integer
                ' column, raises an exception here.
                m_ReportId = Reader.GetValue(Reader.GetOrdinal("ReportId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SelectMode")) Then
                m_SelectMode = Reader.GetValue(Reader.GetOrdinal("SelectMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ProcName")) Then
                m_ProcName = Reader.GetValue(Reader.GetOrdinal("ProcName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupColumns")) Then
                m_GroupColumns = Reader.GetValue(Reader.GetOrdinal("GroupColumns"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DefaultColumnWidth")) Then
                m_DefaultColumnWidth = Reader.GetValue(Reader.GetOrdinal("DefaultColumnWidth"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnWidth")) Then
                m_ColumnWidth = Reader.GetValue(Reader.GetOrdinal("ColumnWidth"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FormatColumn")) Then
                m_FormatColumn = Reader.GetValue(Reader.GetOrdinal("FormatColumn"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintId")) Then
                m_PrintId = Reader.GetValue(Reader.GetOrdinal("PrintId"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SummaryColumns")) Then
                m_SummaryColumns = Reader.GetValue(Reader.GetOrdinal("SummaryColumns"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DrillDownLink")) Then
                m_DrillDownLink = Reader.GetValue(Reader.GetOrdinal("DrillDownLink"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SkipColumns")) Then
                m_SkipColumns = Reader.GetValue(Reader.GetOrdinal("SkipColumns"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SummaryRows")) Then
                m_SummaryRows = Reader.GetValue(Reader.GetOrdinal("SummaryRows"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SummaryRowsVisible")) Then
                m_SummaryRowsVisible = Reader.GetValue(Reader.GetOrdinal("SummaryRowsVisible"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitReport")) Then
                ' If the provider returns a number for this column, Option Strict Off converts it
                ' to Boolean, e.g. 1 becomes True and 0 becomes False.
                m_SplitReport = Reader.GetValue(Reader.GetOrdinal("SplitReport"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SplitSkipColumns")) Then
                m_SplitSkipColumns = Reader.GetValue(Reader.GetOrdinal("SplitSkipColumns"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("chk4LetterFormat")) Then
                m_chk4LetterFormat = Reader.GetValue(Reader.GetOrdinal("chk4LetterFormat"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedFooter")) Then
                m_FixedFooter = Reader.GetValue(Reader.GetOrdinal("FixedFooter"))
            End If
        Catch exp As Exception
            Throw exp
        End Try

    End Sub

End Class
