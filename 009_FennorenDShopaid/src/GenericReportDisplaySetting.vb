' Exposes the columns of the ReportDisplaySettings table as typed properties over the row-handling
' state inherited from GenericWrapper. Data reaches the private fields in one of two ways.
' SetFieldValuesToFieldMembers copies it from a data reader and bypasses change tracking. The
' property setters also record the column in DirtyFields and its value in AssignmentParams as
' "@param_" plus the column name. Every accessor throws NoCurrentReportDisplaySettingException
' while the inherited IsAffected flag is set. A setter throws ExpressionFoundException if the
' column already has an expression parameter.
Option Strict Off
Option Explicit On

''' <summary>
''' Serializable covers the eleven private fields below along with the rest of the instance.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericReportDisplaySetting
    Inherits GenericWrapper
    ''' <summary>
    ''' Reportid is spelled with a lower-case id here and in the property, the DirtyFields key, the
    ''' parameter name and the reader column, so those five must change together.
    ''' </summary>
    Private m_Reportid As Integer
    Private m_DisplayName As String
    Private m_SpreadName As String
    Private m_ColumnIndexes As String
    Private m_ColumnWidth As String
    Private m_LockedColumn As String
    Private m_VisibleColumn As String
    Private m_SummaryRowsVisible As String
    Private m_SetasDefault As Boolean
    Private m_ReportMode As String
    Private m_GroupedColumn As String

    ''' <summary>
    ''' Table is assigned after MyBase.New returns, so it names ReportDisplaySettings only once the
    ''' base constructor has finished.
    ''' </summary>
    Protected Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.Table = "ReportDisplaySettings"
    End Sub
    ''' <summary>
    ''' Forwards the condition, transaction and lock request unchanged to GenericWrapper. This class
    ''' adds only the table name.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "ReportDisplaySettings"
    End Sub
    Public Property Reportid() As Integer
        Get
            If Not Me.IsAffected Then
                Return m_Reportid
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As Integer)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_Reportid") Then
                    Throw New ExpressionFoundException("Reportid")
                End If
                m_Reportid = Value
                ' Marking the field dirty and adding its parameter happen right after the value is
                ' stored, so all three agree whenever the setter completes.
                Me.DirtyFields("Reportid") = "Reportid"

                Me.AssignmentParams.Item("@param_Reportid") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    Public Property DisplayName() As String
        Get
            If Not Me.IsAffected Then
                Return m_DisplayName
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_DisplayName") Then
                    Throw New ExpressionFoundException("DisplayName")
                End If
                m_DisplayName = Value
                Me.DirtyFields("DisplayName") = "DisplayName"

                Me.AssignmentParams.Item("@param_DisplayName") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    Public Property SpreadName() As String
        Get
            If Not Me.IsAffected Then
                Return m_SpreadName
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SpreadName") Then
                    Throw New ExpressionFoundException("SpreadName")
                End If
                m_SpreadName = Value
                Me.DirtyFields("SpreadName") = "SpreadName"

                Me.AssignmentParams.Item("@param_SpreadName") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    Public Property ColumnIndexes() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColumnIndexes
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ColumnIndexes") Then
                    Throw New ExpressionFoundException("ColumnIndexes")
                End If
                ' The value is stored as given, with no parsing or checking, so any string,
                ' Nothing included, is accepted.
                m_ColumnIndexes = Value
                Me.DirtyFields("ColumnIndexes") = "ColumnIndexes"

                Me.AssignmentParams.Item("@param_ColumnIndexes") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    Public Property ColumnWidth() As String
        Get
            If Not Me.IsAffected Then
                Return m_ColumnWidth
            Else
                Throw New NoCurrentReportDisplaySettingException()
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
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    Public Property LockedColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_LockedColumn
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_LockedColumn") Then
                    Throw New ExpressionFoundException("LockedColumn")
                End If
                m_LockedColumn = Value
                Me.DirtyFields("LockedColumn") = "LockedColumn"

                Me.AssignmentParams.Item("@param_LockedColumn") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    Public Property VisibleColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_VisibleColumn
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_VisibleColumn") Then
                    Throw New ExpressionFoundException("VisibleColumn")
                End If
                m_VisibleColumn = Value
                Me.DirtyFields("VisibleColumn") = "VisibleColumn"

                Me.AssignmentParams.Item("@param_VisibleColumn") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    Public Property SummaryRowsVisible() As String
        Get
            If Not Me.IsAffected Then
                Return m_SummaryRowsVisible
            Else
                Throw New NoCurrentReportDisplaySettingException()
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
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' SetasDefault is a Boolean, so it reads False until it is set or loaded, and its
    ''' AssignmentParams entry holds a Boolean.
    ''' </summary>
    Public Property SetasDefault() As Boolean
        Get
            If Not Me.IsAffected Then
                Return m_SetasDefault
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_SetasDefault") Then
                    Throw New ExpressionFoundException("SetasDefault")
                End If
                m_SetasDefault = Value
                Me.DirtyFields("SetasDefault") = "SetasDefault"

                Me.AssignmentParams.Item("@param_SetasDefault") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    Public Property ReportMode() As String
        Get
            If Not Me.IsAffected Then
                Return m_ReportMode
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_ReportMode") Then
                    Throw New ExpressionFoundException("ReportMode")
                End If
                m_ReportMode = Value
                Me.DirtyFields("ReportMode") = "ReportMode"

                Me.AssignmentParams.Item("@param_ReportMode") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property
    ''' <summary>
    ''' GroupedColumn closes the column list. A new column needs its own field, a property in this
    ''' shape and a matching NULL-checked block in the reader method.
    ''' </summary>
    Public Property GroupedColumn() As String
        Get
            If Not Me.IsAffected Then
                Return m_GroupedColumn
            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Get
        Set(ByVal Value As String)
            If Not Me.IsAffected Then
                If Me.ExpressionParams.ContainsKey("@param_GroupedColumn") Then
                    Throw New ExpressionFoundException("GroupedColumn")
                End If
                m_GroupedColumn = Value
                Me.DirtyFields("GroupedColumn") = "GroupedColumn"

                Me.AssignmentParams.Item("@param_GroupedColumn") = Value

            Else
                Throw New NoCurrentReportDisplaySettingException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fills the fields from the reader's current row by column name, leaving DirtyFields and
    ''' AssignmentParams untouched. All eleven columns must be present in the reader's result, and
    ''' Overridable lets a derived class add to the load.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try
            ' A NULL column is skipped, so the field keeps whatever it held before. For example, a
            ' ReportMode set earlier survives loading a row whose ReportMode is NULL.
            If Not Reader.IsDBNull(Reader.GetOrdinal("Reportid")) Then
                m_Reportid = Reader.GetValue(Reader.GetOrdinal("Reportid"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DisplayName")) Then
                m_DisplayName = Reader.GetValue(Reader.GetOrdinal("DisplayName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SpreadName")) Then
                m_SpreadName = Reader.GetValue(Reader.GetOrdinal("SpreadName"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnIndexes")) Then
                m_ColumnIndexes = Reader.GetValue(Reader.GetOrdinal("ColumnIndexes"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnWidth")) Then
                m_ColumnWidth = Reader.GetValue(Reader.GetOrdinal("ColumnWidth"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("LockedColumn")) Then
                m_LockedColumn = Reader.GetValue(Reader.GetOrdinal("LockedColumn"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("VisibleColumn")) Then
                m_VisibleColumn = Reader.GetValue(Reader.GetOrdinal("VisibleColumn"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SummaryRowsVisible")) Then
                m_SummaryRowsVisible = Reader.GetValue(Reader.GetOrdinal("SummaryRowsVisible"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("SetasDefault")) Then
                ' Option Strict Off converts the returned Object at run time. A numeric value such
                ' as 0 becomes False, and a value that cannot convert throws.
                m_SetasDefault = Reader.GetValue(Reader.GetOrdinal("SetasDefault"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportMode")) Then
                m_ReportMode = Reader.GetValue(Reader.GetOrdinal("ReportMode"))
            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("GroupedColumn")) Then
                m_GroupedColumn = Reader.GetValue(Reader.GetOrdinal("GroupedColumn"))
            End If
        Catch exp As Exception
            Throw exp
        End Try

    End Sub

End Class
