' Represents one row of the DynamicReportDetail table as nine fields, three Integer and six
' String, behind properties for the GenericWrapper base. The protected constructors set the table
' name. SetFieldValuesToFieldMembers fills the fields from a data reader without touching the
' change-tracking collections. Each setter updates the field and records the change under the
' column name in DirtyFields and under "@param_" plus that name in AssignmentParams. While
' IsAffected is True, every property access throws NoCurrentDynamicReportDetailException, and
' assigning a column whose parameter key is already in ExpressionParams throws
' ExpressionFoundException.
Option Explicit On 

''' <summary>
''' The class is MustInherit and Serializable, so only derived types are instantiated, through the
''' protected constructors, and they can be serialized.
''' </summary>
<System.Serializable()> _
Public MustInherit Class GenericDynamicReportDetail

    Inherits GenericWrapper

#Region "Declarations"

    ''' <summary>
    ''' The three Integer fields (ReportId, ColType, OrderCol) default to 0 and the String fields to
    ''' Nothing until a setter or a non-NULL reader column assigns them.
    ''' </summary>
    Private m_ReportId As Integer
    Private m_DynamicOutputColumn As String
    Private m_DynamicInputColumn As String
    Private m_TableName As String
    Private m_ColType As Integer
    Private m_OrderCol As Integer
    Private m_DynamicCondition As String
    Private m_ColumnFormat As String
    Private m_PrintColumnFormat As String


#End Region

#Region "Properties"

    ''' <summary>
    ''' Every property repeats one sequence: an IsAffected guard on both get and set, then in the
    ''' setter an ExpressionParams check, the field assignment and the two bookkeeping entries.
    ''' </summary>
    Public Property ReportId() As Integer
        Get
            ' Reading is refused while IsAffected is True, even though the field still holds a
            ' value.
            If Not Me.IsAffected Then

                Return m_ReportId

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                ' A column already bound to an expression cannot also take a plain value; the
                ' throw happens before anything is assigned, so the field and both collections
                ' stay unchanged.
                If ExpressionParams.ContainsKey("@param_ReportId") = True Then

                    Throw New ExpressionFoundException("ReportId")

                End If

                ' Example: assigning 12 stores 12, sets DirtyFields("ReportId") to "ReportId" and
                ' AssignmentParams("@param_ReportId") to 12. A second assignment overwrites the
                ' same keys, so only the last value is kept.
                Me.m_ReportId = Value
                DirtyFields("ReportId") = "ReportId"
                AssignmentParams("@param_ReportId") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

    ''' <summary>
    ''' Like the other String properties here, a Nothing value passes every check and is stored and
    ''' recorded unchanged; only the IsAffected flag and ExpressionParams can stop an assignment.
    ''' </summary>
    Public Property DynamicOutputColumn() As String
        Get
            If Not Me.IsAffected Then

                Return m_DynamicOutputColumn

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_DynamicOutputColumn") = True Then

                    Throw New ExpressionFoundException("DynamicOutputColumn")

                End If

                Me.m_DynamicOutputColumn = Value
                DirtyFields("DynamicOutputColumn") = "DynamicOutputColumn"
                AssignmentParams("@param_DynamicOutputColumn") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

    Public Property DynamicInputColumn() As String
        Get
            If Not Me.IsAffected Then

                Return m_DynamicInputColumn

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_DynamicInputColumn") = True Then

                    Throw New ExpressionFoundException("DynamicInputColumn")

                End If

                Me.m_DynamicInputColumn = Value
                DirtyFields("DynamicInputColumn") = "DynamicInputColumn"
                AssignmentParams("@param_DynamicInputColumn") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

    Public Property TableName() As String
        Get
            If Not Me.IsAffected Then

                Return m_TableName

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_TableName") = True Then

                    Throw New ExpressionFoundException("TableName")

                End If

                Me.m_TableName = Value
                DirtyFields("TableName") = "TableName"
                AssignmentParams("@param_TableName") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

    Public Property ColType() As Integer
        Get
            If Not Me.IsAffected Then

                Return m_ColType

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ColType") = True Then

                    Throw New ExpressionFoundException("ColType")

                End If

                Me.m_ColType = Value
                DirtyFields("ColType") = "ColType"
                AssignmentParams("@param_ColType") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

    ''' <summary>
    ''' OrderCol is stored and recorded like ColType. Assigning the same number twice still leaves a
    ''' single DirtyFields entry and a single parameter, because both are written by key.
    ''' </summary>
    Public Property OrderCol() As Integer
        Get
            If Not Me.IsAffected Then

                Return m_OrderCol

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As Integer)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_OrderCol") = True Then

                    Throw New ExpressionFoundException("OrderCol")

                End If

                Me.m_OrderCol = Value
                DirtyFields("OrderCol") = "OrderCol"
                AssignmentParams("@param_OrderCol") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

    Public Property DynamicCondition() As String
        Get
            If Not Me.IsAffected Then

                Return m_DynamicCondition

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_DynamicCondition") = True Then

                    Throw New ExpressionFoundException("DynamicCondition")

                End If

                Me.m_DynamicCondition = Value
                DirtyFields("DynamicCondition") = "DynamicCondition"
                AssignmentParams("@param_DynamicCondition") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

    Public Property ColumnFormat() As String
        Get
            If Not Me.IsAffected Then

                Return m_ColumnFormat

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_ColumnFormat") = True Then

                    Throw New ExpressionFoundException("ColumnFormat")

                End If

                Me.m_ColumnFormat = Value
                DirtyFields("ColumnFormat") = "ColumnFormat"
                AssignmentParams("@param_ColumnFormat") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

    Public Property PrintColumnFormat() As String
        Get
            If Not Me.IsAffected Then

                Return m_PrintColumnFormat

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Get

        Set(ByVal Value As String)

            If Not Me.IsAffected Then

                If ExpressionParams.ContainsKey("@param_PrintColumnFormat") = True Then

                    Throw New ExpressionFoundException("PrintColumnFormat")

                End If

                Me.m_PrintColumnFormat = Value
                DirtyFields("PrintColumnFormat") = "PrintColumnFormat"
                AssignmentParams("@param_PrintColumnFormat") = Value

            Else

                Throw New NoCurrentDynamicReportDetailException

            End If
        End Set

    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Builds the base wrapper from the connection and the optional transaction; Table is assigned
    ''' only after MyBase.New has returned.
    ''' </summary>
    Protected Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        Me.Table = "DynamicReportDetail"

    End Sub

    ''' <summary>
    ''' Forwards Condition and IsLockRequired, along with the connection and transaction, directly
    ''' to the base constructor. The optional arguments default to Nothing and False, and Table is
    ''' set afterwards.
    ''' </summary>
    Protected Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.Table = "DynamicReportDetail"

    End Sub

#End Region

#Region "Protected Functions"

    ''' <summary>
    ''' Reads the current row of Reader into the nine fields by column name. Reader must already be
    ''' positioned on a row and must contain every one of these columns, since GetOrdinal is called
    ''' for each. The setters are not used, so DirtyFields and AssignmentParams are left untouched.
    ''' Derived classes may override this method.
    ''' </summary>
    Protected Overridable Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            ' Each column is checked for DBNull first; a NULL leaves the field as it was instead
            ' of assigning a converted value.
            If Not Reader.IsDBNull(Reader.GetOrdinal("ReportId")) Then

                Me.m_ReportId = CType(Reader.GetValue(Reader.GetOrdinal("ReportId")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicOutputColumn")) Then

                Me.m_DynamicOutputColumn = CType(Reader.GetValue(Reader.GetOrdinal("DynamicOutputColumn")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicInputColumn")) Then

                Me.m_DynamicInputColumn = CType(Reader.GetValue(Reader.GetOrdinal("DynamicInputColumn")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("TableName")) Then

                Me.m_TableName = CType(Reader.GetValue(Reader.GetOrdinal("TableName")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColType")) Then

                ' A NULL ColType keeps the previous value, for example 0 on a new object. A
                ' non-NULL value that CType cannot turn into an Integer throws here.
                Me.m_ColType = CType(Reader.GetValue(Reader.GetOrdinal("ColType")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("OrderCol")) Then

                Me.m_OrderCol = CType(Reader.GetValue(Reader.GetOrdinal("OrderCol")), Integer)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("DynamicCondition")) Then

                Me.m_DynamicCondition = CType(Reader.GetValue(Reader.GetOrdinal("DynamicCondition")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("ColumnFormat")) Then

                Me.m_ColumnFormat = CType(Reader.GetValue(Reader.GetOrdinal("ColumnFormat")), String)

            End If
            If Not Reader.IsDBNull(Reader.GetOrdinal("PrintColumnFormat")) Then

                Me.m_PrintColumnFormat = CType(Reader.GetValue(Reader.GetOrdinal("PrintColumnFormat")), String)

            End If

        Catch ex As System.Exception

            ' Errors reach the caller. Fields already copied before the error keep their new
            ' values, so the object can end up holding part of the row.
            Throw ex

        End Try
    End Sub

#End Region

End Class
