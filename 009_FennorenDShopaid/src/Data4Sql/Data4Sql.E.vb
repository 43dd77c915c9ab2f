Option Explicit On
Imports System.Data.SqlClient

Namespace Data4Sql

    ''' <summary>
    ''' SQL Server binding of GenericEMailAddressBook. The condition constructor fills the inherited
    ''' field members from the single row of Table that matches Condition, and raises the type's
    ''' NotFound or Overflow exception when no row or several rows match.
    ''' </summary>
    <Serializable()> Public Class EMailAddressBook
        Inherits GenericEMailAddressBook


        ''' <summary>
        ''' Passes the connection and optional transaction to the base, then switches the command
        ''' object and connection type to SQL Server. No query runs here, so the field members keep
        ''' whatever values the base constructor gives them.
        ''' </summary>
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ' This runs after the base constructor returns, so a SqlCommand replaces anything the
            ' base put in ActionCommand.
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql

        End Sub

        ''' <summary>
        ''' Loads a record during construction. Condition is the text placed after WHERE. A
        ''' transaction, if given, must belong to Connection because the lookup command is enlisted
        ''' in it.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                ' Nothing is passed because the override ignores its Reader argument and opens its
                ' own reader from Table and Condition.
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As EMailAddressBookNotFoundException
                ' Each catch only rethrows. NotFound, Overflow and database errors therefore reach
                ' the caller with their own type, and the partly built object is never handed
                ' back.
                Throw ex
            Catch ex As EMailAddressBookOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Requires exactly one matching row. The first row is mapped by the base class, and a
        ''' second row turns into an Overflow exception. The reader is closed and the command
        ''' disposed on every path shown before leaving, including the base mapping failure.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Sql As String
                ' Condition is concatenated unchanged, so it must be a complete SQL predicate with
                ' its literals already quoted. An empty Condition leaves a bare WHERE, and the
                ' query fails with a SqlException.
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                ' When a local transaction is open on the connection, SqlCommand refuses to
                ' execute unless its Transaction is set. Assigning Nothing is accepted when no
                ' transaction is open.
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader
                ' HasRows separates the no-match case without consuming a row.
                If R.HasRows Then
                    ' Moves to the first row, because the base mapping reads columns from the
                    ' reader's current row.
                    R.Read()
                    Try
                        MyBase.SetFieldValuesToFieldMembers(R)
                    Catch
                        ' Closes the reader before rethrowing. A connection without multiple
                        ' active result sets cannot run another command while a reader is still
                        ' open on it. The bare Throw keeps the original exception.
                        R.Close()
                        Cmd.Dispose()
                        Throw
                    End Try
                    ' A second successful Read means at least two rows matched. For example, with
                    ' three matching rows the first is mapped, this Read returns True, and
                    ' Overflow is raised. The field members then already hold the first row's
                    ' values.
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New EMailAddressBookOverflowException(Condition)
                    Else
                        ' Exactly one row matched. Closing here frees the connection for the
                        ' caller's next command.
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    ' Zero rows matched. The exception carries Condition so the caller can tell
                    ' which lookup failed.
                    Throw New EMailAddressBookNotFoundException(Condition)
                End If
            Catch ex As EMailAddressBookNotFoundException
                Throw ex
            Catch ex As EMailAddressBookOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub


    End Class

    ''' <summary>
    ''' SQL Server binding of GenericEmailBook. It uses the same one-row load as the e-mail address
    ''' book, with EmailBook-specific NotFound and Overflow exceptions.
    ''' </summary>
    <Serializable()> Public Class EmailBook
        Inherits GenericEmailBook

        ''' <summary>
        ''' Only wires the base to the connection and transaction and sets the SQL Server command
        ''' type. No row is read.
        ''' </summary>
        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql

        End Sub
        ''' <summary>
        ''' Runs the single-row lookup at once, so construction fails unless exactly one row
        ''' satisfies Condition.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                ' The override builds its own reader, so the Nothing argument is never used.
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As EmailBookNotFoundException
                Throw ex
            Catch ex As EmailBookOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Same contract as the e-mail address book load: zero rows gives NotFound, two or more
        ''' gives Overflow, and exactly one fills the fields.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try

                Dim Sql As String
                ' Condition goes into the statement verbatim and must be valid T-SQL for Table.
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader

                If R.HasRows Then
                    R.Read()
                    Try
                        ' Reads the current, first row. On failure the reader and command are
                        ' released before the exception continues upward.
                        MyBase.SetFieldValuesToFieldMembers(R)
                    Catch
                        R.Close()
                        Cmd.Dispose()
                        Throw
                    End Try
                    ' True here means a second match exists. The first row's values stay in the
                    ' fields when Overflow is thrown.
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New EmailBookOverflowException(Condition)
                    Else
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    ' Raised after releasing the reader, so the connection is reusable by whoever
                    ' catches it.
                    Throw New EmailBookNotFoundException(Condition)
                End If
            Catch ex As EmailBookNotFoundException
                Throw ex
            Catch ex As EmailBookOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class
    ''' <summary>
    ''' SQL Server binding of GenericEmpinfo. The condition constructor loads the one row matching
    ''' Condition or raises an Empinfo NotFound or Overflow exception.
    ''' </summary>
    <Serializable()> Public Class Empinfo
        Inherits GenericEmpinfo

        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql

        End Sub

        ''' <summary>
        ''' Loads immediately through the override below. A transaction argument is attached to the
        ''' lookup command.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As EmpinfoNotFoundException
                Throw ex
            Catch ex As EmpinfoOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Enforces exactly one match for Condition and maps it through the base class. The reader
        ''' is closed on each path before an exception is raised.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Sql As String
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader
                If R.HasRows Then
                    ' Positions on the first row before the base reads its columns.
                    R.Read()
                    Try
                        MyBase.SetFieldValuesToFieldMembers(R)
                    Catch
                        R.Close()
                        Cmd.Dispose()
                        Throw
                    End Try
                    ' A second row makes the record ambiguous, so Overflow is raised.
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New EmpinfoOverflowException(Condition)
                    Else
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    Throw New EmpinfoNotFoundException(Condition)
                End If
            Catch ex As EmpinfoNotFoundException
                Throw ex
            Catch ex As EmpinfoOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' SQL Server binding of GenericEmployee, with the same one-row load driven by Condition.
    ''' </summary>
    <Serializable()> Public Class Employee
        Inherits GenericEmployee

        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql

        End Sub

        ''' <summary>
        ''' Construction fails with EmployeeNotFoundException or EmployeeOverflowException unless
        ''' exactly one row satisfies Condition.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As EmployeeNotFoundException
                Throw ex
            Catch ex As EmployeeOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Builds SELECT * for Table and Condition, runs it inside Transaction, and maps the single
        ''' row through the base.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Sql As String
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader
                If R.HasRows Then
                    R.Read()
                    Try
                        MyBase.SetFieldValuesToFieldMembers(R)
                    Catch
                        R.Close()
                        Cmd.Dispose()
                        Throw
                    End Try
                    ' For example, a condition matching two employees maps the first, finds the
                    ' second here, and throws Overflow.
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New EmployeeOverflowException(Condition)
                    Else
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    Throw New EmployeeNotFoundException(Condition)
                End If
            Catch ex As EmployeeNotFoundException
                Throw ex
            Catch ex As EmployeeOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' SQL Server binding of GenericEporterSetting. It adds a shared row-presence check for an
    ''' arbitrary table.
    ''' </summary>
    <Serializable()> Public Class EporterSetting
        Inherits GenericEporterSetting

        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql

        End Sub

        ''' <summary>
        ''' Loads the setting row for Condition during construction through the override below.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As EporterSettingNotFoundException
                Throw ex
            Catch ex As EporterSettingOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' One-row load: no match gives NotFound and more than one gives Overflow. Here the base
        ''' mapping runs without its own cleanup block.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Sql As String
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader
                If R.HasRows Then
                    R.Read()
                    MyBase.SetFieldValuesToFieldMembers(R)
                    ' Reading a second row proves Condition is not unique.
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New EporterSettingOverflowException(Condition)
                    Else
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    Throw New EporterSettingNotFoundException(Condition)
                End If
            Catch ex As EporterSettingNotFoundException
                Throw ex
            Catch ex As EporterSettingOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns True only when the named table holds at least one row, and False for an empty
        ''' table. A missing table makes the query fail, and the SqlException is rethrown rather
        ''' than turned into False. tablename is concatenated into the statement.
        ''' </summary>
        Public Shared Function IsExist(ByVal tablename As String, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As Boolean
            Try
                Dim Query As String = "select count(*) from " & tablename
                Dim MyCmd As New SqlClient.SqlCommand
                With MyCmd
                    ' The connection is assigned to SqlCommand.Connection, so at run time it must
                    ' be a SqlConnection.
                    .Connection = TempCon
                    If TempTrans IsNot Nothing Then .Transaction = TempTrans
                    .CommandText = Query
                    .CommandType = CommandType.Text
                    ' A timeout of zero makes the command wait without limit, which matters on
                    ' large tables where count(*) scans.
                    .CommandTimeout = 0
                End With
                ' count(*) comes back as an Integer boxed in Object, so CInt only unboxes it.
                Dim Cnt As Integer = CInt(MyCmd.ExecuteScalar)
                If Cnt > 0 Then Return True
            Catch ex As Exception
                Throw ex
            End Try
            Return False
        End Function
    End Class

    ''' <summary>
    ''' SQL Server binding of GenericEventDetails, using the same Condition-based single-row load.
    ''' </summary>
    <Serializable()> Public Class EventDetails
        Inherits GenericEventDetails

        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql

        End Sub
        ''' <summary>
        ''' Construction loads the row and surfaces EventDetails NotFound or Overflow to the caller.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As EventDetailsNotFoundException
                Throw ex
            Catch ex As EventDetailsOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Runs the Condition query inside Transaction and requires exactly one result before
        ''' mapping it through the base.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try

                Dim Sql As String
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader

                If R.HasRows Then
                    R.Read()
                    MyBase.SetFieldValuesToFieldMembers(R)
                    ' A second row is treated as an error rather than ignored.
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New EventDetailsOverflowException(Condition)
                    Else
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    Throw New EventDetailsNotFoundException(Condition)
                End If
            Catch ex As EventDetailsNotFoundException
                Throw ex
            Catch ex As EventDetailsOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class
    ''' <summary>
    ''' SQL Server binding of GenericEventLog, with the same single-row load by Condition.
    ''' </summary>
    <Serializable()> Public Class EventLog
        Inherits GenericEventLog

        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql

        End Sub
        ''' <summary>
        ''' Loads the event log row while constructing, so a bad Condition fails the constructor.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As EventLogNotFoundException
                Throw ex
            Catch ex As EventLogOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' No rows gives EventLogNotFoundException, two or more gives EventLogOverflowException,
        ''' and otherwise the fields hold the one row.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try

                Dim Sql As String
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader

                If R.HasRows Then
                    R.Read()
                    MyBase.SetFieldValuesToFieldMembers(R)
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New EventLogOverflowException(Condition)
                    Else
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    Throw New EventLogNotFoundException(Condition)
                End If
            Catch ex As EventLogNotFoundException
                Throw ex
            Catch ex As EventLogOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' SQL Server binding of GenericExpiryBatch. It adds shared helpers that read the highest batch
    ''' code and copy all batches into the month-end table.
    ''' </summary>
    <Serializable()> Public Class ExpiryBatch
        Inherits GenericExpiryBatch

        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand

            ConnectionType = DBConnectionType.XpoSql
        End Sub
        ''' <summary>
        ''' Loads the batch matching Condition during construction.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ExpiryBatchNotFoundException
                Throw ex
            Catch ex As ExpiryBatchOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Same one-row contract as the other types here: the first row is mapped, and a second row
        ''' raises Overflow.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Sql As String
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader
                If R.HasRows Then
                    R.Read()
                    MyBase.SetFieldValuesToFieldMembers(R)
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New ExpiryBatchOverflowException(Condition)
                    Else
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    Throw New ExpiryBatchNotFoundException(Condition)
                End If
            Catch ex As ExpiryBatchNotFoundException
                Throw ex
            Catch ex As ExpiryBatchOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns the highest GenBatchCode, or 0 when ExpiryBatches is empty because isnull
        ''' replaces the NULL that Max gives for no rows.
        ''' </summary>
        Shared Function GetLastCode(ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
            Dim LastID As Integer = 0
            Try
                Dim MyCmd As New SqlCommand()
                ' CType throws InvalidCastException if the connection or transaction is not the
                ' SqlClient type.
                MyCmd.Connection = CType(Con, SqlConnection)
                If Trans IsNot Nothing Then MyCmd.Transaction = CType(Trans, SqlTransaction)
                ' Inside a transaction, the update locks taken by this read last until that
                ' transaction ends. Another transaction running the same statement waits until
                ' then. Without Trans the statement commits on its own and the locks are released
                ' at once.
                MyCmd.CommandText = "select isnull(Max(GenBatchCode),0) as LastId from ExpiryBatches with (updLock)"
                MyCmd.CommandType = CommandType.Text
                MyCmd.CommandTimeout = 0
                ' The scalar is converted implicitly to Integer. A code above Integer range raises
                ' an OverflowException, which is rethrown below.
                LastID = MyCmd.ExecuteScalar
            Catch ex As Exception
                Throw (ex)
            End Try
            Return LastID
        End Function

        ''' <summary>
        ''' Copies every current ExpiryBatches row into MonthEndExpiryBatches, each tagged with the
        ''' month before MonthofStatistics. Calling it twice for the same month inserts the rows
        ''' twice.
        ''' </summary>
        Public Shared Sub CreateMonthEndExpiryBatch(ByVal MonthofStatistics As Date, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
            Try
                Dim Sql As String
                Sql = "insert into MonthEndExpiryBatches"
                ' The insert has no column list. MonthEndExpiryBatches must therefore hold the
                ' statistics date first, followed by exactly the ExpiryBatches columns in the same
                ' order. dateadd clamps to the month's last day, so a date on the 31st following a
                ' 30-day month becomes the 30th.
                Sql &= " select dateadd(m,-1,@MonthofStatistics)as MonthofStatistics,ExpiryBatches.* from ExpiryBatches"

                Dim Cmd As New SqlCommand
                With Cmd
                    .Connection = TempCon
                    If TempTrans IsNot Nothing Then .Transaction = TempTrans
                    .CommandText = Sql
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                    ' .Date drops the time of day, so the stored statistics date is always
                    ' midnight.
                    .Parameters.Add("@MonthofStatistics", SqlDbType.DateTime).Value = MonthofStatistics.Date
                End With
                Cmd.ExecuteNonQuery()
                Cmd.Dispose()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' SQL Server binding of GenericExpiryReplacementItem. It also offers a shared method that
    ''' builds replacement items from customer adjustment details.
    ''' </summary>
    <Serializable()> Public Class ExpiryReplacementItem
        Inherits GenericExpiryReplacementItem

        Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
        End Sub
        ''' <summary>
        ''' Loads the item matching Condition during construction.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.XpoSql
            Try
                Call SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ExpiryReplacementItemNotFoundException
                Throw ex
            Catch ex As ExpiryReplacementItemOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Requires exactly one row for Condition and maps it. Zero rows gives NotFound and more
        ''' gives Overflow.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Sql As String
                Sql = "SELECT * FROM " & Table & " WHERE " & Condition
                Dim Cmd As New SqlCommand(Sql, Connection)
                Cmd.Transaction = Transaction
                Dim R As SqlDataReader = Cmd.ExecuteReader
                If R.HasRows Then
                    R.Read()
                    MyBase.SetFieldValuesToFieldMembers(R)
                    If R.Read Then
                        R.Close()
                        Cmd.Dispose()
                        Throw New ExpiryReplacementItemOverflowException(Condition)
                    Else
                        R.Close()
                        Cmd.Dispose()
                    End If
                Else
                    R.Close()
                    Cmd.Dispose()
                    Throw New ExpiryReplacementItemNotFoundException(Condition)
                End If
            Catch ex As ExpiryReplacementItemNotFoundException
                Throw ex
            Catch ex As ExpiryReplacementItemOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Inserts one ExpiryReplacementItems row per product, customer, transaction and date group
        ''' of the adjustment details. It returns the number of rows inserted, which is 0 when
        ''' nothing matches.
        ''' </summary>
        Shared Function UpdateExpiryReplacementTable(ByVal TransNo As String, ByVal TransDate As Date, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
            Dim NoOfRecords As Integer = 0
            Try
                Dim MyCmd As New SqlCommand
                With MyCmd
                    .Connection = CType(Con, SqlConnection)
                    If Trans IsNot Nothing Then .Transaction = CType(Trans, SqlTransaction)
                    ' TransNo is stored as ClaimNumber and AdjustmentDate as ClaimDate, with
                    ' Quantity and FreeQty summed per group. For example, two detail lines for one
                    ' product with quantities 3 and 2 and free quantities 1 and 0 give one row
                    ' with Qty 5 and FreeQty 1.
                    .CommandText = "Insert into ExpiryReplacementItems(CustomerCode,ClaimNumber,ClaimDate,ProductCode,Qty,FreeQty)" & _
                   "Select CustomerCode,TransNo,AdjustmentDate,ProductCode,Sum(Quantity) ,Sum(FreeQty)" & _
                   "from CustomerAdjdetail " & _
                   "Where CustomerAdjDetail.TransNo = @TransNo " & _
                   "And AdjustmentDate = @TransDate " & _
                   "group by productcode,TransNo,Adjustmentdate, CustomerCode"
                    ' TransNo is trimmed before binding, so surrounding spaces never stop a match.
                    ' A Nothing value throws NullReferenceException here.
                    .Parameters.AddWithValue("@TransNo", TransNo.Trim)
                    ' Only the date part is sent, and the comparison is equality. AdjustmentDate
                    ' values carrying a time of day will therefore not match.
                    .Parameters.Add("@TransDate", SqlDbType.DateTime).Value = TransDate.Date
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                    ' ExecuteNonQuery returns the count of inserted rows, one per group.
                    NoOfRecords = .ExecuteNonQuery
                End With
            Catch ex As Exception
                Throw ex

            End Try
            Return NoOfRecords
        End Function
    End Class
End Namespace
