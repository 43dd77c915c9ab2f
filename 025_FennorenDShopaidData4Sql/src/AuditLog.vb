''' <summary>
''' Loads one audit log row from SQL Server into the fields of the generic audit log base class. The
''' connection-only constructor just sets up an empty SqlCommand. The Condition constructor fetches
''' its row at once through the SetFieldValuesToFieldMembers override. That override builds its own
''' SELECT, passes the first row to the base class and accepts only a single match.
''' </summary>
<Serializable()> Public Class AuditLog
    Inherits GenericAuditLog
    '-------------------------------------------------------------
    '   Constructor
    '-------------------------------------------------------------
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' The Condition, Connection, Transaction and IsLockRequired values are kept by the base
    ''' constructor before the query runs. A not-found or overflow exception aborts construction.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand()
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch Excptn As AuditLogNotFoundException
            Throw Excptn
        Catch Excptn As AuditLogOverflowException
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
        Dim StrActionQuery As String
        Dim Cmd As SqlClient.SqlCommand
        Dim RowsReader As SqlClient.SqlDataReader
        Try
            If IsLockRequired = True Then
                ' The table name and Condition are joined as plain strings, so a Condition of
                ' "LogId = 7" gives SELECT * FROM <Table> WITH (UPDLOCK) WHERE LogId = 7.
                StrActionQuery = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                StrActionQuery = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            Cmd = New SqlClient.SqlCommand(StrActionQuery, Connection)
            Cmd.Transaction = Transaction
            RowsReader = Cmd.ExecuteReader()
            ' HasRows is false when nothing matches, which leads to AuditLogNotFoundException
            ' carrying the Condition text.
            If RowsReader.HasRows Then
                RowsReader.Read()
                MyBase.SetFieldValuesToFieldMembers(RowsReader)
                '   To find if only one row satisfies the Condition
                If RowsReader.Read() Then
                    RowsReader.Close()
                    Cmd.Dispose()
                    Throw New AuditLogOverflowException(Condition)
                End If
                RowsReader.Close()
                Cmd.Dispose()
            Else
                RowsReader.Close()
                Cmd.Dispose()
                Throw New AuditLogNotFoundException(Condition)
            End If
        Catch Excptn As AuditLogNotFoundException
            Throw Excptn
        Catch Excptn As AuditLogOverflowException
            Throw Excptn
        Catch Excptn As Exception
            Throw Excptn
        Finally
            ' Locals start as Nothing in VB, so these checks also cover a failure before the
            ' reader or command was created.
            If RowsReader IsNot Nothing AndAlso RowsReader.IsClosed = False Then
                RowsReader.Close()
            End If
            If Cmd IsNot Nothing Then
                Cmd.Dispose()
            End If
        End Try
    End Sub
End Class
