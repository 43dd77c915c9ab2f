Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data
Namespace Data4Sql
<Serializable()> _
Public Class ReportAction
    Inherits GenericReportAction

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlClient

    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ReportActionNotFoundException As ReportActionNotFoundException
            Throw ReportActionNotFoundException
        Catch ReportActionOverflowException As ReportActionOverflowException
            Throw ReportActionOverflowException
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try

            Dim sql As String = "SELECT * FROM " + Table + " WHERE " + Condition

            Dim command As SqlCommand = New SqlCommand(sql, Connection)
            command.Transaction = Transaction

            Dim Reader1 As SqlDataReader = command.ExecuteReader
            If Reader1.HasRows Then

                Reader1.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    Reader1.Close()
                    command.Dispose()
                    Throw
                End Try


                If Reader1.Read() Then

                    Reader1.Close()
                    command.Dispose()
                    Throw New ReportActionOverflowException(Condition)

                End If

                Reader1.Close()
                command.Dispose()

            Else

                Reader1.Close()
                command.Dispose()
                Throw New ReportActionNotFoundException(Condition)


            End If

        Catch ReportActionNotFoundException As ReportActionNotFoundException

            Throw ReportActionNotFoundException
        Catch ReportActionOverflowException As ReportActionOverflowException

            Throw ReportActionOverflowException
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub
    ''' <summary>
    ''' Con must be an open SqlConnection. No transaction is attached to this command.
    ''' </summary>
    Public Shared Function IsProcedureExists(ByVal ProcedureName As String, ByVal Con As IDbConnection) As Integer
        Dim Command As SqlCommand
        Dim ExistsCode As Integer = -1
        Try
            Dim CheckCmd As String

            ' object_id resolves the name to an object id, and the query returns 1 when sysobjects
            ' has a row with that id and 0 otherwise.
            CheckCmd = "if exists(select name from sysobjects where id=object_id(@ProcedureName))"
            CheckCmd = CheckCmd & " Select 1 as Status"
            CheckCmd = CheckCmd & " else select 0 as Status"

            Command = New SqlCommand
            Command.Connection = Con
            Command.CommandTimeout = 0
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            Command.CommandText = CheckCmd
            ' A Nothing name is replaced with an empty string so that the parameter always carries
            ' a value; a parameter whose value is Nothing is not sent to SQL Server.
            Command.Parameters.AddWithValue("@ProcedureName", If(ProcedureName, String.Empty))
            ' The query always produces one row holding 0 or 1, so a successful call returns one
            ' of those two values and never the initial -1.
            ExistsCode = CType(Command.ExecuteScalar(), Integer)


        Catch Exception As Exception
            Throw Exception
        End Try

        Return ExistsCode


    End Function
    'This function will return -1 if procedure is not found and return count of parameter if procedure is found
    Public Shared Function GetProcedureParameterCount(ProcedureName As String, Con As IDbConnection) As Integer
        ' For example, a procedure that declares two parameters returns 2, one with none returns
        ' 0, and a missing name returns -1.
        Dim Command As SqlCommand
        Dim ExistsCode As Integer = -1
        Try
            Dim CheckCmd As String

            CheckCmd = "if exists(select name from sysobjects where id=object_id(@ProcedureName))"
            ' syscolumns holds one row for each parameter of a stored procedure, so counting the
            ' rows for the object id gives the parameter count.
            CheckCmd = CheckCmd & " select isnull(count(*),0) as ParamCount from syscolumns where id=object_id(@ProcedureName)"
            CheckCmd = CheckCmd & " else select -1 as ParamCount"

            Command = New SqlCommand
            Command.Connection = Con
            Command.CommandTimeout = 0
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            Command.CommandText = CheckCmd
            ' The same parameter appears twice in the batch but is bound once, and a Nothing name
            ' is replaced with an empty string so a value is always sent.
            Command.Parameters.AddWithValue("@ProcedureName", If(ProcedureName, String.Empty))
            ExistsCode = CType(Command.ExecuteScalar(), Integer)


        Catch Exception As Exception
            Throw Exception
        End Try

        Return ExistsCode


    End Function
End Class
End Namespace
