Imports Fennoren.DShopaid
Imports System.Data.SqlClient

''' <summary>
''' SQL Server form of GenericReportAction. Besides the single-row loader, it offers two shared
''' helpers that inspect stored procedures through the sysobjects and syscolumns system tables.
''' </summary>
<Serializable()> Public Class ReportAction
    Inherits GenericReportAction

    ''' <summary>
    ''' Creates a record that is not loaded. Only the SQL Server command and connection type are
    ''' set; no query runs.
    ''' </summary>
    Public Sub New( _
ByVal Connection As IDbConnection, _
Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the row that matches Condition at once, and throws if no row or several rows match.
    ''' </summary>
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, _
                    Optional ByVal Transaction As IDbTransaction = Nothing, _
                    Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The override builds and runs its own reader, so the argument is unused.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ExpReportActionNotFound As ReportActionNotFoundException
            Throw ExpReportActionNotFound
        Catch ReportActionOverflow As ReportActionOverflowException
            Throw ReportActionOverflow
        Catch Exp As Exception
            Throw Exp
        End Try
    End Sub

    ''' <summary>
    ''' Builds "SELECT * FROM &lt;table&gt; [WITH (UPDLOCK)] WHERE &lt;Condition&gt;" and runs it on
    ''' the record's connection and transaction. It accepts exactly one row. The base fills the
    ''' fields from the first row, then a second row triggers ReportActionOverflowException, while
    ''' an empty result triggers ReportActionNotFoundException.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Dim CondStr As String
        Dim SelectCommand As System.Data.SqlClient.SqlCommand
        Dim DReader As System.Data.SqlClient.SqlDataReader
        Try
            If Me.IsLockRequired Then
                CondStr = "SELECT * FROM " + Me.Table + _
                    " WITH (UPDLOCK) WHERE " + Me.Condition
            Else
                CondStr = "SELECT * FROM " + Me.Table + _
                    " WHERE " + Me.Condition
            End If

            SelectCommand = New System.Data.SqlClient.SqlCommand( _
            CondStr, _
            CType(Me.Connection, System.Data.SqlClient.SqlConnection))
            ' When a transaction is given, it must belong to this same connection; SqlCommand
            ' refuses a mismatched transaction at execution.
            SelectCommand.Transaction = CType(Me.Transaction, System.Data.SqlClient.SqlTransaction)
            DReader = SelectCommand.ExecuteReader()
            If DReader.HasRows Then
                DReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DReader)
                If DReader.Read() Then
                    DReader.Close()
                    SelectCommand.Dispose()
                    Throw New ReportActionOverflowException(Me.Condition)
                Else
                    DReader.Close()
                    SelectCommand.Dispose()
                End If
            Else
                DReader.Close()
                SelectCommand.Dispose()
                Throw New ReportActionNotFoundException(Me.Condition)
            End If

        Catch ExpReportActionNotFound As ReportActionNotFoundException
            Throw ExpReportActionNotFound
        Catch ReportActionOverflow As ReportActionOverflowException
            Throw ReportActionOverflow
        Catch Exp As Exception
            Throw Exp
        Finally
            ' The branches above usually close the reader already; this catches the paths where an
            ' exception came from ExecuteReader or the base loader.
            If DReader IsNot Nothing AndAlso Not DReader.IsClosed Then
                DReader.Close()
            End If
            If SelectCommand IsNot Nothing Then
                SelectCommand.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 1 when object_id resolves ProcedureName to a row in sysobjects, and 0 otherwise. Con
    ''' must be an open SqlConnection; no transaction is attached, so this runs outside any caller
    ''' transaction.
    ''' </summary>
    Public Shared Function IsProcedureExists(ByVal ProcedureName As String, ByVal Con As IDbConnection) As Integer
        Dim CommandObj As SqlCommand
        Dim bIsProcedureExists As Integer = -1
        Try
            Dim SqlStr As String
            ' The name is passed as the @ProcedureName parameter, not spliced into the SQL text.
            SqlStr = "if exists(select name from sysobjects where id=object_id(@ProcedureName))"
            SqlStr += " Select 1 as Status"
            SqlStr += " else select 0 as Status"
            CommandObj = New SqlCommand
            CommandObj.Connection = CType(Con, SqlClient.SqlConnection)
            ' A timeout of zero lets the command wait with no time limit.
            CommandObj.CommandTimeout = 0
            CommandObj.CommandType = CommandType.Text
            CommandObj.CommandTimeout = 0
            CommandObj.CommandText = SqlStr
            ' A null name is sent as an empty string. object_id('') returns NULL, no sysobjects id
            ' equals NULL, and the result is 0.
            CommandObj.Parameters.AddWithValue("@ProcedureName", If(ProcedureName, String.Empty))
            ' ExecuteScalar returns the Status value as an Object, which is converted to Integer
            ' on assignment.
            bIsProcedureExists = CommandObj.ExecuteScalar
        Catch Exp As Exception
            Throw Exp
        End Try
        Return bIsProcedureExists
    End Function

    Public Shared Function GetProcedureParameterCount(ByVal ProcedureName As String, ByVal Con As IDbConnection) As Integer
        Dim CommandObj As SqlCommand
        Dim ParamCount As Integer = -1
        Try
            Dim SqlStr As String
            SqlStr = "if exists(select name from sysobjects where id=object_id(@ProcedureName))"
            SqlStr += " select isnull(count(*),0) as ParamCount" & _
            " from syscolumns" & _
            " where id=object_id(@ProcedureName)"
            ' -1 keeps "no such object" apart from a real count of zero.
            SqlStr += " else select -1 as ParamCount"
            CommandObj = New SqlCommand
            CommandObj.Connection = CType(Con, SqlClient.SqlConnection)
            CommandObj.CommandTimeout = 0
            CommandObj.CommandType = CommandType.Text
            CommandObj.CommandTimeout = 0
            CommandObj.CommandText = SqlStr
            CommandObj.Parameters.AddWithValue("@ProcedureName", If(ProcedureName, String.Empty))
            ParamCount = CommandObj.ExecuteScalar
        Catch Exp As Exception
            Throw Exp
        End Try
        Return ParamCount
    End Function

End Class
