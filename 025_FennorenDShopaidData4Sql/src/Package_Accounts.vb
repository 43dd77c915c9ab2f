Option Strict On
Imports System.Data.SqlClient

''' <summary>
''' FAGroup fetches one row of its table over a SQL Server connection and hands it to the base
''' class, throwing when the condition matches no row or more than one.
''' </summary>
<Serializable()> _
Public Class FAGroup
    Inherits GenericFAGroup


    'Constructor for FAGroup
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' This constructor runs no query, so the object holds only what the base constructor sets
        ' up.
        MyBase.New(Connection, Transaction)
        ' ActionCommand gets a SqlCommand to match the SQL Server connection, and ConnectionType
        ' is set to MSSQL to record the same choice.
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    'Constructor for FAGroup
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The condition, connection, transaction and lock flag go to the base first. The row is
        ' then fetched at once, so this constructor either returns a loaded object or throws.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override ignores its Reader argument and opens its own
            ' reader from Me.Table and Me.Condition.
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch Ex As Fennoren.DShopaid.FAGroupNotFoundException
            ' A not-found error (zero rows) or an overflow error (more than one row) from the load
            ' is passed up to the caller. Any other error, such as a failed cast of the
            ' connection, goes up the same way.
            Throw Ex

        Catch Ex As Fennoren.DShopaid.FAGroupOverflowException
            Throw Ex

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    'OverWrite definition of procedure SetFieldValuesToFieldMembers
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CMD As SqlCommand
        Dim StrSQL As String
        Dim Reader1 As SqlClient.SqlDataReader

        Try

            ' With IsLockRequired set, the WITH (UPDLOCK) hint makes SQL Server take update locks
            ' on the rows read. Inside a transaction these locks last until commit or rollback, so
            ' another UPDLOCK read of the same row waits.
            If Me.IsLockRequired Then
                ' Condition is inserted exactly as given, so it must be a complete SQL boolean
                ' expression over the table's columns. For example, "Id = 5" gives "... WITH
                ' (UPDLOCK) WHERE Id = 5".
                StrSQL = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                StrSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            ' DirectCast needs the connection to be a SqlConnection and the transaction to be a
            ' SqlTransaction or Nothing. When the transaction is Nothing, the command is attached
            ' to no transaction.
            CMD = New SqlCommand(StrSQL, DirectCast(Me.Connection, SqlClient.SqlConnection))
            CMD.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = CMD.ExecuteReader()
            ' HasRows separates the empty result before any Read, so the not-found branch never
            ' reaches the base method.
            If Reader1.HasRows Then
                Reader1.Read()
                ' The first Read has positioned the reader on the first row, and the base method
                ' receives the reader at that row.
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A second successful Read means the condition matched more than one row. For
                ' example, a condition that matches three rows passes the first row to the base
                ' and then throws overflow, so the members may already hold that row's values.
                If Reader1.Read() Then
                    ' The reader is closed before throwing because a SqlConnection without MARS
                    ' allows only one open reader, and the caller may want to reuse the connection
                    ' after catching.
                    Reader1.Close()
                    CMD.Dispose()
                    Throw New Fennoren.DShopaid.FAGroupOverflowException(Me.Condition)
                End If
                Reader1.Close()
                CMD.Dispose()
            Else
                Reader1.Close()
                CMD.Dispose()
                Throw New Fennoren.DShopaid.FAGroupNotFoundException(Me.Condition)
            End If

        Catch Ex As Fennoren.DShopaid.FAGroupNotFoundException
            Throw Ex


        Catch Ex As Fennoren.DShopaid.FAGroupOverflowException
            Throw Ex


        Catch Ex As Exception
            Throw Ex

        Finally
            ' The Finally also covers errors raised between ExecuteReader and the explicit closes,
            ' such as one from the base method. A reader that is already closed is skipped.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then
                Reader1.Close()
            End If
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try
    End Sub
End Class


''' <summary>
''' FAGroupMaster uses the same exactly-one-row load for its table and adds a shared lookup of the
''' highest Groupid in FagroupsMaster.
''' </summary>
<Serializable()> _
Public Class FAGroupMaster
    Inherits GenericFAGroupMaster


    'Constructor for FAGroupMaster
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' No query runs here, so the object starts with only what the base constructor provides.
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    'Constructor for FAGroupMaster
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The base receives the condition and lock flag before the immediate load below, which
        ' throws if the row count is not exactly one.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override builds its own reader and does not read this
            ' argument.
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch Ex As Fennoren.DShopaid.FAGroupMasterNotFoundException
            ' FAGroupMasterNotFoundException means zero rows and FAGroupMasterOverflowException
            ' means several. Both, like any other failure, go up to whoever constructed the
            ' object.
            Throw Ex

        Catch Ex As Fennoren.DShopaid.FAGroupMasterOverflowException
            Throw Ex

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    'OverWrite definition of procedure SetFieldValuesToFieldMembers
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CMD As SqlCommand
        Dim StrSQL As String
        Dim Reader1 As SqlClient.SqlDataReader

        Try

            ' Unlike FAGroup, this query never adds UPDLOCK, so the IsLockRequired flag given to
            ' the constructor does not change the SELECT built here.
            StrSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            CMD = New SqlCommand(StrSQL, DirectCast(Me.Connection, SqlClient.SqlConnection))
            CMD.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = CMD.ExecuteReader()
            ' For example, a condition that matches no row takes the Else branch, closes the
            ' reader and command, and throws FAGroupMasterNotFoundException carrying the condition
            ' text.
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' Reaching this Read means the base already has the first row. Any further row
                ' makes the result ambiguous, so overflow is thrown after cleanup.
                If Reader1.Read() Then
                    Reader1.Close()
                    CMD.Dispose()
                    Throw New Fennoren.DShopaid.FAGroupMasterOverflowException(Me.Condition)
                End If
                Reader1.Close()
                CMD.Dispose()
            Else
                Reader1.Close()
                CMD.Dispose()
                Throw New Fennoren.DShopaid.FAGroupMasterNotFoundException(Me.Condition)
            End If

        Catch Ex As Fennoren.DShopaid.FAGroupMasterNotFoundException
            Throw Ex


        Catch Ex As Fennoren.DShopaid.FAGroupMasterOverflowException
            Throw Ex


        Catch Ex As Exception
            Throw Ex

        Finally
            ' Runs on every exit path. It closes a reader left open by an unexpected error so that
            ' the connection is not left holding an active reader.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then
                Reader1.Close()
            End If
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try
    End Sub


    'Possibly should be replaced by a stored procedure
    Public Shared Function GetLastGroupCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim CMD As SqlCommand
        Dim Reader As SqlClient.SqlDataReader
        Dim ReturnValue As Integer

        Try
            CMD = New SqlClient.SqlCommand()
            With CMD
                .Connection = DirectCast(TempCon, SqlClient.SqlConnection)
                .Transaction = DirectCast(TempTrans, SqlClient.SqlTransaction)
                ' MAX over an empty table still yields one row holding NULL, so Read succeeds,
                ' IsDBNull is true and the result stays at its default 0. With Groupid values 3, 7
                ' and 12 it returns 12. UPDLOCK keeps update locks until the caller's transaction
                ' ends.
                .CommandText = "Select Max(Groupid) from FagroupsMaster with (updlock)"
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the command wait without limit, for example while it
                ' is blocked by another transaction's update lock.
                .CommandTimeout = 0
            End With
            Reader = CMD.ExecuteReader

            If Reader.Read() Then
                ' The NULL check is needed because CInt cannot convert DBNull. Skipping it leaves
                ' ReturnValue at 0 for an empty table.
                If Not IsDBNull(Reader.Item(0)) Then
                    ReturnValue = CInt(Reader.Item(0))
                End If
            End If
            ' The reader is closed before returning so the caller's connection can run its next
            ' command.
            Reader.Close()
            Return ReturnValue

        Catch Ex As Exception
            Throw Ex
        End Try
    End Function
End Class


''' <summary>
''' FaLedger loads one row of its table, optionally under an update lock, and throws
''' FaLedger-specific exceptions for zero or several matches.
''' </summary>
<Serializable()> _
Public Class FaLedger
    Inherits GenericFALedger


    'Constructor for FaLedger
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' No row is fetched here. Only the SQL Server command and connection type are set on top
        ' of the base constructor.
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    'Constructor for FaLedger
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The base stores the arguments, and the row is fetched immediately afterwards, so a bad
        ' condition surfaces as an exception from New.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The override opens its own reader from the table and condition, so Nothing is enough
            ' for its unused argument.
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch Ex As Fennoren.DShopaid.FaLedgerNotFoundException
            ' Zero matching rows and multiple matching rows reach the caller as
            ' FaLedgerNotFoundException and FaLedgerOverflowException. Other failures are passed
            ' up too.
            Throw Ex

        Catch Ex As Fennoren.DShopaid.FaLedgerOverflowException
            Throw Ex

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    'OverWrite definition of procedure SetFieldValuesToFieldMembers
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim CMD As SqlCommand
        Dim StrSQL As String
        Dim Reader1 As SqlClient.SqlDataReader

        Try

            ' When IsLockRequired is True, the SELECT carries WITH (UPDLOCK), so a second locking
            ' reader of the same row waits until this transaction finishes.
            If Me.IsLockRequired Then
                StrSQL = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                StrSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If

            ' The command joins the stored transaction. It must be a SqlTransaction on the same
            ' connection, or Nothing, for ExecuteReader to run inside it.
            CMD = New SqlCommand(StrSQL, DirectCast(Me.Connection, SqlClient.SqlConnection))
            CMD.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = CMD.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A second Read that returns True is the signal that the condition is not specific
                ' enough to pick one row.
                If Reader1.Read() Then
                    Reader1.Close()
                    CMD.Dispose()
                    Throw New Fennoren.DShopaid.FaLedgerOverflowException(Me.Condition)
                End If
                Reader1.Close()
                CMD.Dispose()
            Else
                Reader1.Close()
                CMD.Dispose()
                Throw New Fennoren.DShopaid.FaLedgerNotFoundException(Me.Condition)
            End If

        Catch Ex As Fennoren.DShopaid.FaLedgerNotFoundException
            Throw Ex


        Catch Ex As Fennoren.DShopaid.FaLedgerOverflowException
            Throw Ex


        Catch Ex As Exception
            Throw Ex

        Finally
            ' If anything failed after the reader opened, the reader is closed here so the
            ' connection can take another command.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then
                Reader1.Close()
            End If
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try
    End Sub
End Class


''' <summary>
''' FALedgerMaster loads exactly one row from its table and offers a shared lookup of the highest Id
''' in FALedgersMaster.
''' </summary>
<Serializable()> _
Public Class FALedgerMaster
    Inherits GenericFALedgerMaster


    'Constructor for FALedgerMaster
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' This constructor leaves the object unloaded. It only sets the SQL Server command and
        ' connection type.
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    'Constructor for FALedgerMaster
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The base constructor receives the lock flag, but the load below builds its SELECT
        ' without any lock hint.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The object is loaded straight away. Its override ignores the Nothing argument and
            ' queries the table itself.
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch Ex As Fennoren.DShopaid.FALedgerMasterNotFoundException
            ' The first two handlers cover zero and several matching rows. Everything else, such
            ' as an invalid condition, is handled by the general handler and passed up.
            Throw Ex

        Catch Ex As Fennoren.DShopaid.FALedgerMasterOverflowException
            Throw Ex

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    'OverWrite definition of procedure SetFieldValuesToFieldMembers
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' These variables are declared inside the Try, so only the explicit Close and Dispose
            ' calls in each branch release them.
            Dim CMD As SqlCommand
            Dim StrSQL As String
            Dim Reader1 As SqlClient.SqlDataReader

            StrSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            CMD = New SqlCommand(StrSQL, DirectCast(Me.Connection, SqlClient.SqlConnection))
            CMD.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = CMD.ExecuteReader()
            ' An empty result goes to the Else branch, which releases the reader and command
            ' before throwing the not-found exception.
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' For example, a condition matching two rows passes the first to the base, finds
                ' the second here and throws overflow after closing the reader.
                If Reader1.Read() Then
                    Reader1.Close()
                    CMD.Dispose()
                    Throw New Fennoren.DShopaid.FALedgerMasterOverflowException(Me.Condition)
                End If
                Reader1.Close()
                CMD.Dispose()
            Else
                Reader1.Close()
                CMD.Dispose()
                Throw New Fennoren.DShopaid.FALedgerMasterNotFoundException(Me.Condition)
            End If

        Catch Ex As Fennoren.DShopaid.FALedgerMasterNotFoundException
            Throw Ex


        Catch Ex As Fennoren.DShopaid.FALedgerMasterOverflowException
            Throw Ex


        Catch Ex As Exception
            Throw Ex

        End Try
    End Sub


    'Possibly should be replaced by a stored procedure
    Public Shared Function GetLastLedgerCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim CMD As SqlCommand
        Dim Reader As SqlClient.SqlDataReader
        Dim ReturnValue As Integer

        Try
            CMD = New SqlClient.SqlCommand()
            With CMD
                .Connection = DirectCast(TempCon, SqlClient.SqlConnection)
                .Transaction = DirectCast(TempTrans, SqlClient.SqlTransaction)
                ' The update lock taken by this SELECT lasts as long as the caller's transaction,
                ' so a concurrent call with the same hint waits until that transaction ends. Ids
                ' 2, 5 and 8 return 8.
                .CommandText = "Select Max(Id) from FALedgersMaster with (updlock)"
                .CommandType = CommandType.Text
                ' Zero disables the command timeout, so a query blocked by another transaction's
                ' lock waits rather than failing.
                .CommandTimeout = 0
            End With
            Reader = CMD.ExecuteReader

            ' Read returns True even for an empty table, because MAX yields a single NULL row. The
            ' IsDBNull test turns that case into 0.
            If Reader.Read() Then
                If Not IsDBNull(Reader.Item(0)) Then
                    ReturnValue = CInt(Reader.Item(0))
                End If
            End If
            Reader.Close()
            Return ReturnValue

        Catch Ex As Exception
            Throw Ex
        Finally
            ' The Finally closes a reader left open by a failure in Read or CInt and disposes the
            ' command on every path. The Nothing checks cover a failure before either object was
            ' created.
            If Reader IsNot Nothing AndAlso Not Reader.IsClosed Then
                Reader.Close()
            End If
            If CMD IsNot Nothing Then
                CMD.Dispose()
            End If
        End Try
    End Function
End Class


''' <summary>
''' FALinkedCostCategory loads exactly one row of its table through a SQL Server query. Not-found
''' and overflow exceptions distinguish zero matches from several.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCategory
    Inherits GenericFALinkedCostCategory


    'Constructor for FALinkedCostCategory
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' No query runs here. The object gets only the SQL Server command and connection type.
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    'Constructor for FALinkedCostCategory
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' After the base stores the condition and flags, the constructor loads the row at once, so
        ' a successful New always means one row was found.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' The override ignores its Reader parameter, so Nothing is passed and the row comes
            ' from a fresh query on the same connection and transaction.
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch Ex As Fennoren.DShopaid.FALinkedCostCategoryNotFoundException
            Throw Ex

        Catch Ex As Fennoren.DShopaid.FALinkedCostCategoryOverflowException
            Throw Ex

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    'OverWrite definition of procedure SetFieldValuesToFieldMembers
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim CMD As SqlCommand
            Dim StrSQL As String
            Dim Reader1 As SqlClient.SqlDataReader

            ' Condition is used exactly as written and must be valid SQL for this table, e.g. "Id
            ' = 3". IsLockRequired is not consulted in this query.
            StrSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            CMD = New SqlCommand(StrSQL, DirectCast(Me.Connection, SqlClient.SqlConnection))
            CMD.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = CMD.ExecuteReader()
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' Finding another row after the one already passed to the base makes the match
                ' ambiguous, so overflow is thrown after the reader closes.
                If Reader1.Read() Then
                    Reader1.Close()
                    CMD.Dispose()
                    Throw New Fennoren.DShopaid.FALinkedCostCategoryOverflowException(Me.Condition)
                End If
                Reader1.Close()
                CMD.Dispose()
            Else
                Reader1.Close()
                CMD.Dispose()
                Throw New Fennoren.DShopaid.FALinkedCostCategoryNotFoundException(Me.Condition)
            End If

        Catch Ex As Fennoren.DShopaid.FALinkedCostCategoryNotFoundException
            Throw Ex


        Catch Ex As Fennoren.DShopaid.FALinkedCostCategoryOverflowException
            Throw Ex


        Catch Ex As Exception
            Throw Ex

        End Try
    End Sub
End Class


''' <summary>
''' FALinkedCostCategoryTrans applies the same exactly-one-row load to its own table with its own
''' exception types.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCategoryTrans
    Inherits GenericFALinkedCostCategoryTrans


    'Constructor for FALinkedCostCategoryTrans
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' This constructor creates an unloaded object with a SQL Server command and connection
        ' type.
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    'Constructor for FALinkedCostCategoryTrans
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Constructing with a condition loads the row immediately and lets the not-found or
        ' overflow exception escape from New.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch Ex As Fennoren.DShopaid.FALinkedCostCategoryTransNotFoundException
            Throw Ex

        Catch Ex As Fennoren.DShopaid.FALinkedCostCategoryTransOverflowException
            Throw Ex

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    'OverWrite definition of procedure SetFieldValuesToFieldMembers
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim CMD As SqlCommand
            Dim StrSQL As String
            Dim Reader1 As SqlClient.SqlDataReader

            StrSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            CMD = New SqlCommand(StrSQL, DirectCast(Me.Connection, SqlClient.SqlConnection))
            CMD.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = CMD.ExecuteReader()
            ' Each branch closes the reader and disposes the command itself before leaving,
            ' because this method has no Finally.
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' For example, if the condition matches four rows, the first is passed to the base
                ' and then this Read returns True, so overflow is raised.
                If Reader1.Read() Then
                    Reader1.Close()
                    CMD.Dispose()
                    Throw New Fennoren.DShopaid.FALinkedCostCategoryTransOverflowException(Me.Condition)
                End If
                Reader1.Close()
                CMD.Dispose()
            Else
                Reader1.Close()
                CMD.Dispose()
                Throw New Fennoren.DShopaid.FALinkedCostCategoryTransNotFoundException(Me.Condition)
            End If

        Catch Ex As Fennoren.DShopaid.FALinkedCostCategoryTransNotFoundException
            Throw Ex


        Catch Ex As Fennoren.DShopaid.FALinkedCostCategoryTransOverflowException
            Throw Ex


        Catch Ex As Exception
            Throw Ex

        End Try
    End Sub
End Class


''' <summary>
''' FALinkedCostCentre loads exactly one row of its table and throws its own not-found or overflow
''' exception for zero or multiple matches.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCentre
    Inherits GenericFALinkedCostCentre


    'Constructor for FALinkedCostCentre
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' This constructor runs no query. Only the SQL Server command and connection type are set.
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    'Constructor for FALinkedCostCentre
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The row is loaded as soon as the base has the condition and transaction, so failures
        ' surface from New.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch Ex As Fennoren.DShopaid.FALinkedCostCentreNotFoundException
            Throw Ex

        Catch Ex As Fennoren.DShopaid.FALinkedCostCentreOverflowException
            Throw Ex

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    'OverWrite definition of procedure SetFieldValuesToFieldMembers
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim CMD As SqlCommand
            Dim StrSQL As String
            Dim Reader1 As SqlClient.SqlDataReader

            StrSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            CMD = New SqlCommand(StrSQL, DirectCast(Me.Connection, SqlClient.SqlConnection))
            CMD.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = CMD.ExecuteReader()
            ' A result with no rows skips the base call entirely and throws
            ' FALinkedCostCentreNotFoundException containing the condition.
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' A condition such as "Code = 'A'" that matches two rows passes the first row and
                ' then throws overflow here.
                If Reader1.Read() Then
                    Reader1.Close()
                    CMD.Dispose()
                    Throw New Fennoren.DShopaid.FALinkedCostCentreOverflowException(Me.Condition)
                End If
                Reader1.Close()
                CMD.Dispose()
            Else
                Reader1.Close()
                CMD.Dispose()
                Throw New Fennoren.DShopaid.FALinkedCostCentreNotFoundException(Me.Condition)
            End If

        Catch Ex As Fennoren.DShopaid.FALinkedCostCentreNotFoundException
            Throw Ex


        Catch Ex As Fennoren.DShopaid.FALinkedCostCentreOverflowException
            Throw Ex


        Catch Ex As Exception
            Throw Ex

        End Try
    End Sub
End Class


''' <summary>
''' FALinkedCostCentreTrans uses the same single-row load for its table with its own exception
''' types.
''' </summary>
<Serializable()> _
Public Class FALinkedCostCentreTrans
    Inherits GenericFALinkedCostCentreTrans


    'Constructor for FALinkedCostCentreTrans
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        ' No load happens here. Only the command type and connection type are set after the base
        ' constructor.
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub

    'Constructor for FALinkedCostCentreTrans
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' The immediate load means the condition must identify exactly one row, or New throws.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand()
        Me.ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            Me.SetFieldValuesToFieldMembers(Nothing)

        Catch Ex As Fennoren.DShopaid.FALinkedCostCentreTransNotFoundException
            Throw Ex

        Catch Ex As Fennoren.DShopaid.FALinkedCostCentreTransOverflowException
            Throw Ex

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub


    'OverWrite definition of procedure SetFieldValuesToFieldMembers
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            Dim CMD As SqlCommand
            Dim StrSQL As String
            Dim Reader1 As SqlClient.SqlDataReader

            StrSQL = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            CMD = New SqlCommand(StrSQL, DirectCast(Me.Connection, SqlClient.SqlConnection))
            CMD.Transaction = DirectCast(Me.Transaction, SqlClient.SqlTransaction)
            Reader1 = CMD.ExecuteReader()
            ' The reader and command are released in both branches before any exception is thrown,
            ' so the connection is free for the caller's next command.
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' Another successful Read shows the condition matched several rows, so the object
                ' is reported as overflowing rather than silently keeping the first row.
                If Reader1.Read() Then
                    Reader1.Close()
                    CMD.Dispose()
                    Throw New Fennoren.DShopaid.FALinkedCostCentreTransOverflowException(Me.Condition)
                End If
                Reader1.Close()
                CMD.Dispose()
            Else
                Reader1.Close()
                CMD.Dispose()
                Throw New Fennoren.DShopaid.FALinkedCostCentreTransNotFoundException(Me.Condition)
            End If

        Catch Ex As Fennoren.DShopaid.FALinkedCostCentreTransNotFoundException
            Throw Ex


        Catch Ex As Fennoren.DShopaid.FALinkedCostCentreTransOverflowException
            Throw Ex


        Catch Ex As Exception
            Throw Ex

        End Try
    End Sub
End Class
