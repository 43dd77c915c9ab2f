' Holds one row of the DynamicReportAbstract table as eight typed fields and exposes them to the
' GenericWrapper base through guarded properties. The constructors name the table.
' SetFieldValuesToFieldMembers copies a reader row straight into the fields without recording any
' change. Each property setter stores its value and records it in the base's DirtyFields
' collection, keyed by the column name, and in AssignmentParams, keyed by "@param_" plus that
' name. Every getter and setter throws NoCurrentDynamicReportAbstractException while IsAffected is
' True, and a setter refuses a column that already has an entry in ExpressionParams.
Option Explicit On 

''' <summary>
''' Serializable allows derived instances to be serialized; because the class is MustInherit,
''' objects exist only as derived types created through the protected constructors below.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericDynamicReportAbstract

    Inherits GenericWrapper

#Region "Declarations"

    ''' <summary>
    ''' The backing fields start at their type defaults (0 or Nothing) and change only through the
    ''' setters or SetFieldValuesToFieldMembers; a NULL column on load leaves a field as it was.
    ''' </summary>
    Private m_ReportId As Integer
    Private m_FixedColumn As String
    Private m_FromClass As String
    Private m_JoinTable As String
    Private m_ConditionClass As String
    Private m_InputParam As String
    Private m_PrintSettings As String
    Private m_ColumnSettings As String


#End Region

#Region "Properties"

    ''' <summary>
    ''' Every property below follows this pattern: first the IsAffected guard, then the
    ''' ExpressionParams check, then the field, DirtyFields and AssignmentParams updates, in that
    ''' order.
    ''' </summary>
    Public Property ReportId() As Integer
        Get
            ' The guard runs before the field is touched, so while IsAffected is True a caller
            ' gets the exception rather than a stale or default value.
            If Not Me.IsAffected Then

                Return m_ReportId

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Get

        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                ' This check runs before any state changes, so when "@param_ReportId" is already
                ' in ExpressionParams the exception leaves m_ReportId, DirtyFields and
                ' AssignmentParams exactly as they were.
                If ExpressionParams.ContainsKey("@param_ReportId") = True Then

                    Throw New ExpressionFoundException("ReportId")

                End If

                ' Example: setting ReportId to 5 stores 5, puts "ReportId" under key "ReportId" in
                ' DirtyFields and 5 under "@param_ReportId". Setting it again to 7 reuses both
                ' keys, so the column is still listed once and the parameter now holds 7.
                Me.m_ReportId = Value
                DirtyFields("ReportId") = "ReportId"
                AssignmentParams("@param_ReportId") = Value

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Set

    End Property

    Public Property FixedColumn() As String
        Get
            If Not Me.IsAffected Then

                Return m_FixedColumn

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_FixedColumn") = True Then

                    Throw New ExpressionFoundException("FixedColumn")

                End If

                Me.m_FixedColumn = Value
                DirtyFields("FixedColumn") = "FixedColumn"
                AssignmentParams("@param_FixedColumn") = Value

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Set

    End Property

    Public Property FromClass() As String
        Get
            If Not Me.IsAffected Then

                Return m_FromClass

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_FromClass") = True Then

                    Throw New ExpressionFoundException("FromClass")

                End If

                Me.m_FromClass = Value
                DirtyFields("FromClass") = "FromClass"
                AssignmentParams("@param_FromClass") = Value

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Set

    End Property

    Public Property JoinTable() As String
        Get
            If Not Me.IsAffected Then

                Return m_JoinTable

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_JoinTable") = True Then

                    Throw New ExpressionFoundException("JoinTable")

                End If

                Me.m_JoinTable = Value
                DirtyFields("JoinTable") = "JoinTable"
                AssignmentParams("@param_JoinTable") = Value

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Set

    End Property

    Public Property ConditionClass() As String
        Get
            If Not Me.IsAffected Then

                Return m_ConditionClass

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ConditionClass") = True Then

                    Throw New ExpressionFoundException("ConditionClass")

                End If

                Me.m_ConditionClass = Value
                DirtyFields("ConditionClass") = "ConditionClass"
                AssignmentParams("@param_ConditionClass") = Value

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Set

    End Property

    Public Property InputParam() As String
        Get
            If Not Me.IsAffected Then

                Return m_InputParam

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_InputParam") = True Then

                    Throw New ExpressionFoundException("InputParam")

                End If

                Me.m_InputParam = Value
                DirtyFields("InputParam") = "InputParam"
                AssignmentParams("@param_InputParam") = Value

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Set

    End Property

    Public Property PrintSettings() As String
        Get
            If Not Me.IsAffected Then

                Return m_PrintSettings

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_PrintSettings") = True Then

                    Throw New ExpressionFoundException("PrintSettings")

                End If

                Me.m_PrintSettings = Value
                DirtyFields("PrintSettings") = "PrintSettings"
                AssignmentParams("@param_PrintSettings") = Value

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Set

    End Property

    Public Property ColumnSettings() As String
        Get
            If Not Me.IsAffected Then

                Return m_ColumnSettings

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ColumnSettings") = True Then

                    Throw New ExpressionFoundException("ColumnSettings")

                End If

                Me.m_ColumnSettings = Value
                DirtyFields("ColumnSettings") = "ColumnSettings"
                AssignmentParams("@param_ColumnSettings") = Value

            Else

                Throw New NoCurrentDynamicReportAbstractException

            End If
        End Set

    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Hands the connection and the optional transaction to the base, then sets Table; the table
    ''' name is assigned only after the base constructor has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "DynamicReportAbstract"

    End Sub

    ''' <summary>
    ''' Passes Condition, the connection, the transaction and IsLockRequired unchanged to the base
    ''' constructor. The transaction defaults to Nothing and the lock flag to False, and Table is
    ''' set afterwards as in the other overload.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "DynamicReportAbstract"

    End Sub

#End Region

#Region "Protected Functions"

    ''' <summary>
    ''' Copies the reader's current row into the fields by column name. The reader must already be
    ''' on a row and must expose all eight columns, because GetOrdinal is called for each one. The
    ''' setters are bypassed, so loading marks nothing dirty and adds no parameters. Being
    ''' Overridable, it can be extended by derived classes.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' A NULL column is skipped and leaves the field at its prior value; for example,
            ' m_ReportId stays 0 on a freshly built object.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then

                ' CType converts the boxed column value, so a value that cannot become an Integer
                ' raises an exception at this point.
                Me.m_ReportId = CType(Reader.GetValue(Reader.GetOrdinal("ReportId")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FixedColumn")) Then

                Me.m_FixedColumn = CType(Reader.GetValue(Reader.GetOrdinal("FixedColumn")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("FromClass")) Then

                Me.m_FromClass = CType(Reader.GetValue(Reader.GetOrdinal("FromClass")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("JoinTable")) Then

                Me.m_JoinTable = CType(Reader.GetValue(Reader.GetOrdinal("JoinTable")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ConditionClass")) Then

                Me.m_ConditionClass = CType(Reader.GetValue(Reader.GetOrdinal("ConditionClass")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("InputParam")) Then

                Me.m_InputParam = CType(Reader.GetValue(Reader.GetOrdinal("InputParam")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintSettings")) Then

                Me.m_PrintSettings = CType(Reader.GetValue(Reader.GetOrdinal("PrintSettings")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnSettings")) Then

                Me.m_ColumnSettings = CType(Reader.GetValue(Reader.GetOrdinal("ColumnSettings")), String)

            End If

        Catch ex As System.Exception

            ' Any failure is passed back to the caller. Fields assigned earlier in the Try keep
            ' their new values, so a failed load can leave the object partly filled.
            Throw ex

        End Try
    End Sub

#End Region

End Class
