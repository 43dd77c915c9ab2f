''' <summary>
''' Loads a backup log row from SQL Server into the generic backup log base class. The plain
''' constructor only sets up an empty SqlCommand. Passing a Condition triggers an immediate load
''' through SetFieldValuesToFieldMembers, which builds its SELECT in pieces. Cleanup is done by hand
''' on each path rather than in a Finally block.
''' </summary>
<Serializable()> Public Class BackupLog
    Inherits GenericBackupLog
    '-------------------------------------------------------------
    '   Constructor
    '-------------------------------------------------------------
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Any exception from the load propagates out of New, so a failed lookup never yields an
    ''' instance.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch Excptn As BackupLogNotFoundException
            Throw Excptn
        Catch Excptn As BackupLogOverflowException
            Throw Excptn
        Catch Excptn As Exception
            Throw Excptn
        End Try
    End Sub

    '------------------------------------------------------------------
    '   Function    :   SetFieldValuesToFieldMembers
    '   Description :   Sets the Object's fielmembers with respect to row
    '------------------------------------------------------------------

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim StrActionQuery As String
            Dim Cmd As SqlClient.SqlCommand
            Dim RowsReader As SqlClient.SqlDataReader
            ' The query is built in pieces. For Condition "LogNo = 2" with a lock, the result is
            ' SELECT * FROM <Table> WITH (UPDLOCK, ROWLOCK) WHERE LogNo = 2.
            StrActionQuery = "SELECT * FROM " & Table
            If IsLockRequired Then StrActionQuery &= " WITH (UPDLOCK, ROWLOCK)"
            StrActionQuery &= " WHERE " & Condition
            Cmd = New SqlClient.SqlCommand(StrActionQuery, Connection)
            Cmd.Transaction = Transaction
            ' ExecuteReader uses the object's Connection and Transaction. If it throws, the outer
            ' handlers catch it and no reader exists to close.
            RowsReader = Cmd.ExecuteReader()
            If RowsReader.HasRows Then
                ' The guarded block covers both the first Read and the base fill, so the reader
                ' and command are released before the exception is rethrown.
                Try
                    RowsReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(RowsReader)
                Catch
                    RowsReader.Close()
                    Cmd.Dispose()
                    Throw
                End Try
                '   To find if only one row satisfies the Condition
                If RowsReader.Read() Then
                    RowsReader.Close()
                    Cmd.Dispose()
                    Throw New BackupLogOverflowException(Condition)
                End If
                RowsReader.Close()
                Cmd.Dispose()
            Else
                RowsReader.Close()
                Cmd.Dispose()
                Throw New BackupLogNotFoundException(Condition)
            End If
        Catch Excptn As BackupLogNotFoundException
            Throw Excptn
        Catch Excptn As BackupLogOverflowException
            Throw Excptn
        Catch Excptn As Exception
            Throw Excptn
        End Try
    End Sub
End Class
