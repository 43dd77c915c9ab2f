' Loads and queries database records for several tables (ExecutiveDistributorLink,
' ExecutiveDistributorLinkApproved, ExecutiveLog, ExecutiveRegister, PNetAdminUser and
' PNetAdvtis), each through a class derived from a matching generic base. Every record class
' follows one pattern: its constructors chain down to a base constructor and then create
' ActionCommand, and the constructors that take a WHERE condition go on to load exactly one row
' through an overridden SetFieldValuesToFieldMembers. That override runs its own SELECT on the
' instance's Connection and Transaction. Zero matching rows raise the class's NotFound exception
' and two or more raise its Overflow exception, each carrying the condition text. Shared helpers
' build stored-procedure or SQL commands through Factory and return filled DataSets, while
' instance helpers run on the object's own connection and transaction.
Imports System.Data.SqlClient
Imports Fennoren.PNet.Data
Imports Fennoren.PNet.Data.BaseClasses
Imports System.Data.Common
Namespace Data4Sql

    ''' <summary>
    ''' Represents a record in the table ExecutiveDistributorLink
    ''' </summary>
    <Serializable()> _
    Public Class ExecutiveDistributorLink
        Inherits GenericExecutiveDistributorLink

#Region "Constructors"

        ''' <summary>
        ''' Creates an uninitialized instance.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection)
            ' Passing Nothing for the transaction means the instance runs its commands outside any
            ' transaction. The two-argument constructor below does the actual setup.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Creates an uninitialized instance which executes within the given transaction.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' ActionCommand is created on this path so that an instance built without a condition
            ' still has one. The five-argument constructor does the same after its base call, so
            ' every construction path in the class ends with ActionCommand set.
            ActionCommand = CreateCommand()
        End Sub

        ''' <summary>
        ''' Creates an initialized instance.
        ''' </summary>
        ''' <param name="Condition">SQL WHERE clause which should yield only one record</param>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            ' Without a transaction, the load takes no row lock: IsLockRequired is False and the
            ' lock type is DBRowLockType.NoLock.
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Creates an initialized instance.
        ''' </summary>
        ''' <param name="Condition">SQL WHERE clause which should yield only one record</param>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            ' The caller's transaction is kept, but IsLockRequired is passed as False, so the row
            ' is read without asking for a lock.
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Creates an initialized instance.
        ''' </summary>
        ''' <param name="Condition">SQL WHERE clause which should yield only one record</param>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            ' Only the lock flag comes from the caller. The lock type stays DBRowLockType.NoLock,
            ' so a caller that needs another lock type must use the five-argument overload.
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Creates an initialized instance.
        ''' </summary>
        ''' <param name="Condition">SQL WHERE clause which should yield only one record</param>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            ' The base constructor receives the condition, connection, transaction and lock
            ' settings before anything else. They must be in place when the load below builds its
            ' query and reads Me.Connection, Me.Transaction and Me.Condition.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            Me.ActionCommand = CreateCommand()
            Try
                ' The load is passed Nothing because the override never reads its Reader argument
                ' and opens its own reader instead. If the load throws, construction fails and the
                ' caller never gets a half-built object.
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ExecutiveDistributorLinkNotFoundException
                ' Each catch rethrows the same exception object, so callers can still catch the
                ' not-found and overflow cases by their own types.
                Throw ex
            Catch ex As ExecutiveDistributorLinkOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Fills the reader values into data members.
        ''' </summary>
        ''' <param name="Reader">The IDataReader interface</param>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                ' A fresh command is built for the load rather than reusing ActionCommand. Because
                ' the Reader parameter is ignored, the query text comes only from
                ' CreateSelectQuery.
                Dim Command As DbCommand = CreateCommand()
                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Me.Connection
                    ' Attaching Me.Transaction lets the read run inside the caller's transaction
                    ' and see changes made earlier in that transaction.
                    .Transaction = Me.Transaction
                End With
                ' ExecuteReader needs Me.Connection to be open already. The adapter-based helpers
                ' differ here, since their Fill opens a closed connection by itself.
                Dim ObjReader As DbDataReader = Command.ExecuteReader()

                ' The row count decides the outcome. With 0 rows the NotFound exception is raised.
                ' With 1 row the members are filled. With 2 or more rows the members are filled
                ' from the first row and then the Overflow exception is raised.
                If ObjReader.HasRows Then
                    ' HasRows only reports that rows exist. Read must still move to the first row
                    ' before the base class can copy its columns.
                    ObjReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(ObjReader)
                    ' A second successful Read means the condition matched more than one record.
                    ' By this point the members already hold the first row's values, but the
                    ' exception stops construction.
                    If ObjReader.Read() Then
                        ' The reader is closed before the command is disposed and before the
                        ' throw. While a data reader is open, its connection cannot run another
                        ' command.
                        ObjReader.Close()
                        Command.Dispose()
                        Throw New ExecutiveDistributorLinkOverflowException(Me.Condition)
                    End If
                    ObjReader.Close()
                    Command.Dispose()
                Else
                    ObjReader.Close()
                    Command.Dispose()
                    ' The exception carries Me.Condition so the caller can see which WHERE clause
                    ' matched nothing.
                    Throw New ExecutiveDistributorLinkNotFoundException(Me.Condition)
                End If
            Catch ex As ExecutiveDistributorLinkNotFoundException
                Throw ex
            Catch ex As ExecutiveDistributorLinkOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Runs stored procedure PnSp_AList4Executives on Con with no transaction attached and
        ''' returns its result sets. Being Shared, it needs no record instance.
        ''' </summary>
        Public Shared Function GetExecutives(ByVal Con As DbConnection, ByVal WCode As String) As DataSet
            Dim Command As DbCommand
            Dim ds As DataSet
            Dim MyAdapter As DbDataAdapter
            Try
                Dim oParam As DbParameter
                ' Factory builds a provider-specific command for Con. Connection is still assigned
                ' explicitly right after.
                Command = Factory.CreateCommand(Con)
                Command.Connection = Con
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "PnSp_AList4Executives"

                ' The parameter is named WCode with no prefix. Any prefix is applied inside
                ' Factory.CreateParameter.
                oParam = Factory.CreateParameter(Con, "WCode", WCode)
                Command.Parameters.Add(oParam)

                MyAdapter = Factory.CreateAdapter(Command)

                ds = New DataSet
                ' Fill opens Con if it is closed and closes it again afterwards, and it leaves an
                ' already open connection open. Each result set becomes a table named Table,
                ' Table1 and so on.
                MyAdapter.Fill(ds)

                Return ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                MyAdapter.Dispose()
                ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Follows the same flow as GetExecutives with the same WCode parameter. Only the procedure
        ''' differs: PnSp_AList4ApprovedExecutives.
        ''' </summary>
        Public Shared Function GetApprovedExecutives(ByVal Con As DbConnection, ByVal WCode As String) As DataSet
            Dim Command As DbCommand
            Dim ds As DataSet
            Dim MyAdapter As DbDataAdapter
            Try
                Dim oParam As DbParameter
                Command = Factory.CreateCommand(Con)
                Command.Connection = Con
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "PnSp_AList4ApprovedExecutives"

                oParam = Factory.CreateParameter(Con, "WCode", WCode)
                Command.Parameters.Add(oParam)

                MyAdapter = Factory.CreateAdapter(Command)

                ds = New DataSet
                MyAdapter.Fill(ds)

                Return ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                MyAdapter.Dispose()
                ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Lists by executive rather than by WCode. The Int32 Eid is the only parameter sent to
        ''' PnSp_AList4PendingDistributors.
        ''' </summary>
        Public Shared Function GetPendingDistributors(ByVal Con As DbConnection, ByVal Eid As Int32) As DataSet
            Dim Command As DbCommand
            Dim ds As DataSet
            Dim MyAdapter As DbDataAdapter
            Try
                Dim oParam As DbParameter

                Command = Factory.CreateCommand(Con)
                Command.Connection = Con
                Command.CommandType = CommandType.StoredProcedure
                Command.CommandText = "PnSp_AList4PendingDistributors"

                oParam = Factory.CreateParameter(Con, "Eid", Eid)
                Command.Parameters.Add(oParam)

                MyAdapter = Factory.CreateAdapter(Command)

                ds = New DataSet
                MyAdapter.Fill(ds)

                Return ds
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                MyAdapter.Dispose()
                ds.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Instance method. It runs on this object's Connection and, like the record load, in its
        ''' Transaction.
        ''' </summary>
        Public Function GetDistributor4VMS(ByVal EID As Integer, ByVal Dcode As String) As DataSet
            ' Uses only its arguments, never the record's loaded fields, so an instance made with
            ' the connection-only constructor is enough to call it.
            Dim Command As DbCommand
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_ExecutiveReport4VMS"
                    ' The parameter names EID and DCode must match the procedure's parameters.
                    ' This method uses the instance helpers CreateParameter and CreateAdapter
                    ' instead of Factory.
                    .Parameters.Add(CreateParameter("EID", EID))
                    .Parameters.Add(CreateParameter("DCode", Dcode))
                End With

                Dim Adpt As DbDataAdapter = CreateAdapter(Command)
                Dim ExecDs As New DataSet
                ' The DataSet is completely filled by the time the command is disposed in Finally,
                ' so the returned data does not depend on the command.
                Adpt.Fill(ExecDs)
                Return ExecDs
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Runs pnSp_RejectExecutive as a non-query on this object's Connection and Transaction.
        ''' The EID argument is bound to the parameter named ExecutiveID, not EID.
        ''' </summary>
        Public Sub RejectExecutive(ByVal EID As Integer, ByVal WCode As String)
            Dim Command As DbCommand
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "pnSp_RejectExecutive"
                    .Parameters.Add(CreateParameter("ExecutiveID", EID))
                    .Parameters.Add(CreateParameter("WCode", WCode))
                    ' The affected-row count is discarded, so a call that matches no row raises no
                    ' error here. When Transaction is Nothing the change takes effect at once;
                    ' otherwise it becomes permanent only when that transaction commits.
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Takes a distributor code and name rather than an executive ID. Like RejectExecutive, it
        ''' depends only on its arguments and the instance's connection and transaction.
        ''' </summary>
        Public Sub AcceptExecutive(ByVal Dcode As String, ByVal DName As String)
            Dim Command As DbCommand
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "pnSp_AcceptExecutive"
                    .Parameters.Add(CreateParameter("DCode", Dcode))
                    .Parameters.Add(CreateParameter("DName", DName))
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
            End Try
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Represents a record in the table ExecutiveDistributorLinkApproved
    ''' </summary>
    <Serializable()> _
    Public Class ExecutiveDistributorLinkApproved
        Inherits GenericExecutiveDistributorLinkApproved

#Region "Constructors"

        ''' <summary>
        ''' Creates an uninitialized instance.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection)
            ' Delegates to the two-argument constructor with no transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Creates an uninitialized instance which executes within the given transaction.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' As in ExecutiveDistributorLink, ActionCommand is set on both construction paths,
            ' loaded or not.
            ActionCommand = CreateCommand()
        End Sub

        ''' <summary>
        ''' Creates an initialized instance.
        ''' </summary>
        ''' <param name="Condition">SQL WHERE clause which should yield only one record</param>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            ' With no transaction and no lock requested, the loading read runs on its own, outside
            ' any transaction.
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Creates an initialized instance.
        ''' </summary>
        ''' <param name="Condition">SQL WHERE clause which should yield only one record</param>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Creates an initialized instance.
        ''' </summary>
        ''' <param name="Condition">SQL WHERE clause which should yield only one record</param>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Creates an initialized instance.
        ''' </summary>
        ''' <param name="Condition">SQL WHERE clause which should yield only one record</param>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            ' Base setup comes first so that Condition, Connection and Transaction are set before
            ' the load reads them.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            Me.ActionCommand = CreateCommand()
            Try
                ' A constructor that returns normally has matched exactly one row. No match raises
                ' ExecutiveDistributorLinkApprovedNotFoundException and more than one match raises
                ' ExecutiveDistributorLinkApprovedOverflowException.
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ExecutiveDistributorLinkApprovedNotFoundException
                Throw ex
            Catch ex As ExecutiveDistributorLinkApprovedOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Fills the reader values into data members.
        ''' </summary>
        ''' <param name="Reader">The IDataReader interface</param>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                ' The Reader argument is ignored. The SELECT from CreateSelectQuery runs on a
                ' command created just for this load.
                Dim Command As DbCommand = CreateCommand()
                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                End With
                Dim ObjReader As DbDataReader = Command.ExecuteReader()

                ' Example: a condition matching two rows reads the first, copies it into the
                ' members, then sees the second Read succeed and throws the overflow exception
                ' with the condition text.
                If ObjReader.HasRows Then
                    ObjReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(ObjReader)
                    If ObjReader.Read() Then
                        ObjReader.Close()
                        Command.Dispose()
                        Throw New ExecutiveDistributorLinkApprovedOverflowException(Me.Condition)
                    End If
                    ObjReader.Close()
                    Command.Dispose()
                Else
                    ObjReader.Close()
                    Command.Dispose()
                    ' In the no-row case the reader and command are released first, and then the
                    ' not-found exception reports the condition.
                    Throw New ExecutiveDistributorLinkApprovedNotFoundException(Me.Condition)
                End If
            Catch ex As ExecutiveDistributorLinkApprovedNotFoundException
                Throw ex
            Catch ex As ExecutiveDistributorLinkApprovedOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Represents a record in the table ExecutiveLog
    ''' </summary>
    <Serializable()> _
    Public Class ExecutiveLog
        Inherits GenericExecutiveLog

#Region "Constructors"

        ''' <summary>
        ''' Creates an uninitialized instance.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection)
            ' Delegates to the two-argument constructor with Nothing, so no transaction is
            ' attached.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Creates an uninitialized instance which executes within the given transaction.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Creating ActionCommand here matches the condition-based path, so log records built
            ' either way carry it.
            ActionCommand = CreateCommand()
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            ' Without a transaction, the load uses no lock: IsLockRequired is False and the lock
            ' type is DBRowLockType.NoLock.
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' Keeps the caller's transaction but requests no lock.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        ''' <summary>
        ''' The lock type defaults to DBRowLockType.NoLock even when IsLockRequired is True.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            ' The base constructor stores the condition and settings that the load below depends
            ' on.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            Me.ActionCommand = CreateCommand()
            Try
                ' Returns only after exactly one ExecutiveLog row has been copied into the
                ' members. Otherwise the not-found or overflow exception escapes to the caller.
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ExecutiveLogNotFoundException
                Throw ex
            Catch ex As ExecutiveLogOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Fills the reader values into data members.
        ''' </summary>
        ''' <param name="Reader">The IDataReader interface</param>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                Dim Command As DbCommand = CreateCommand()
                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                End With
                ' The reader runs on Me.Connection within Me.Transaction, so that connection must
                ' already be open.
                Dim ObjReader As DbDataReader = Command.ExecuteReader()

                If ObjReader.HasRows Then
                    ObjReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(ObjReader)
                    ' Reaching a second row means the condition was not unique, and the
                    ' ExecutiveLogOverflowException raised next reports it.
                    If ObjReader.Read() Then
                        ObjReader.Close()
                        Command.Dispose()
                        Throw New ExecutiveLogOverflowException(Me.Condition)
                    End If
                    ObjReader.Close()
                    Command.Dispose()
                Else
                    ObjReader.Close()
                    Command.Dispose()
                    Throw New ExecutiveLogNotFoundException(Me.Condition)
                End If
            Catch ex As ExecutiveLogNotFoundException
                Throw ex
            Catch ex As ExecutiveLogOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region


#Region " Get Executive Log"
        ''' <summary>
        ''' A Shared method typed against IDbConnection. It therefore works through IDbCommand and
        ''' IDbDataAdapter rather than the DbCommand classes the other helpers use.
        ''' </summary>
        Public Shared Function GetExecutiveLog(ByVal DistCode As String, ByVal Con As System.Data.IDbConnection) As DataSet
            Dim Adapter As System.Data.IDbDataAdapter = Nothing
            Dim DS As DataSet = Nothing
            ' Command starts as Nothing so that the Finally block can tell whether the command was
            ' ever created.
            Dim Command As System.Data.IDbCommand = Nothing

            Try


                DS = New DataSet
                Dim param As System.Data.IDbDataParameter


                Command = Factory.CreateCommand(Con)
                ' The parameter, named Dcode and fed from DistCode, is built before the command is
                ' configured. It only has to be in Parameters before Fill runs.
                param = Factory.CreateParameter(Con, "Dcode", DistCode)
                Command.Connection = Con
                Command.CommandText = "PnSp_GetExecutiveLog"
                Command.CommandType = CommandType.StoredProcedure
                Command.Parameters.Add(param)

                Adapter = Factory.CreateAdapter(Command)
                ' SelectCommand is assigned explicitly, so the adapter runs this command whatever
                ' the factory prepared.
                Adapter.SelectCommand = Command
                ' Fill puts one table per result set of PnSp_GetExecutiveLog into DS.
                Adapter.Fill(DS)

            Catch ex As Exception
                Throw ex

            Finally
                ' The Nothing check skips Dispose when Factory.CreateCommand threw before Command
                ' was assigned.
                If Not Command Is Nothing Then
                    Command.Dispose()
                End If
            End Try
            ' The return comes after Finally, so the command is already disposed when DS goes
            ' back. The filled DataSet no longer needs it.
            Return DS
        End Function
#End Region
    End Class

    '---------------------------------------------------------------------------
    ' Represents the record in the table ExecutiveRegister
    '---------------------------------------------------------------------------
    <Serializable()> _
    Public Class ExecutiveRegister
        Inherits GenericExecutiveRegister

#Region " Constructors "
        ''' <summary>
        ''' Creates an uninitialized instance.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection)
            ' Delegates with no transaction. The two-argument constructor below sets up the
            ' instance.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Creates an uninitialized instance which executes within the given transaction.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Creates ActionCommand for an instance that is not loaded from the database.
            Me.ActionCommand = CreateCommand()
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            ' Loads without a transaction or a lock.
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            ' Passes the caller's lock flag but keeps DBRowLockType.NoLock as the lock type.
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        ''' <subject>
        ''' Creates an initialized instance with an IDataReader
        ''' </subject>
        ''' <param name="Condition">The WHERE clause of the select query
        ''' </param>
        ''' <exception>
        ''' ExecutiveRegisterNotFoundException : if no instance is found
        ''' ExecutiveRegisterOverflowException: if more than one instance is found
        ''' </exception>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            Me.ActionCommand = CreateCommand()
            Try
                ' The load runs immediately, so a constructed ExecutiveRegister corresponds to
                ' exactly one row matched by Condition.
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ExecutiveRegisterNotFoundException
                Throw ex
            Catch ex As ExecutiveRegisterOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#Region " Methods "

        ''' <mtag>
        ''' Fills the reader values into data members.
        ''' </mtag>
        ''' <param name="Reader">The IDataReader interface
        ''' </param>
        ''' <exception>
        ''' ExecutiveRegisterNotFoundException : if no instance is found
        ''' ExecutiveRegisterOverflowException: if more than one instance is found
        ''' </exception>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                ' Builds its own command, ignoring the Reader argument, and takes the query text
                ' from CreateSelectQuery.
                Dim Command As DbCommand = CreateCommand()
                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                End With
                Dim ObjReader As DbDataReader = Command.ExecuteReader()

                ' With no rows the result is ExecutiveRegisterNotFoundException, with one row the
                ' members are filled, and with two or more rows ExecutiveRegisterOverflowException
                ' is raised after the first row is copied.
                If ObjReader.HasRows Then
                    ObjReader.Read()
                    MyBase.SetFieldValuesToFieldMembers(ObjReader)
                    ' A successful second Read proves the condition matched more than one
                    ' ExecutiveRegister row.
                    If ObjReader.Read() Then
                        ObjReader.Close()
                        Command.Dispose()
                        Throw New ExecutiveRegisterOverflowException(Me.Condition)
                    End If
                    ObjReader.Close()
                    Command.Dispose()
                Else
                    ObjReader.Close()
                    Command.Dispose()
                    Throw New ExecutiveRegisterNotFoundException(Me.Condition)
                End If
            Catch ex As ExecutiveRegisterNotFoundException
                Throw ex
            Catch ex As ExecutiveRegisterOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Reads this record's ExecutiveID and passes it as Eid to ssp_ExecutiveReport. The
        ''' instance must therefore hold the intended ID before this is called, for example by being
        ''' loaded with a condition.
        ''' </summary>
        Public Function GetDistributor() As DataSet
            Dim Command As DbCommand
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_ExecutiveReport"
                    .Parameters.Add(CreateParameter("Eid", ExecutiveID))
                End With
                Dim Adpt As DbDataAdapter = CreateAdapter(Command)
                Dim ExecDs As New DataSet
                Adpt.Fill(ExecDs)
                Return ExecDs
            Catch ex As Exception
                Throw ex
            Finally
                ' The Nothing check keeps Finally from failing when CreateCommand threw before
                ' Command was assigned.
                If Not Command Is Nothing Then
                    Command.Dispose()
                End If
            End Try
        End Function

#Region "User "

        ''' <summary>
        ''' Checks whether any ExecutiveRegister row has the given UserID, using a plain SQL text
        ''' command rather than a stored procedure.
        ''' </summary>
        Public Shared Function IsUserAvailable(ByVal Con As DbConnection, ByVal UserID As String) As Boolean
            Try

                Dim command As DbCommand = Factory.CreateCommand(Con)
                With command
                    .Connection = Con
                    ' COUNT(*) without GROUP BY returns exactly one row, so row 0, column 0 always
                    ' exists. The value is bound through @UserID rather than being written into
                    ' the SQL text.
                    .CommandText = "SELECT COUNT(*)[User] FROM ExecutiveRegister WHERE UserID= @UserID"
                    .Parameters.Add(Factory.CreateParameter(Con, "UserID", UserID))
                End With

                Dim Adpt As DbDataAdapter = Factory.CreateAdapter(command)
                Dim ds As New DataSet
                Dim users As Integer
                Adpt.Fill(ds)
                ' Example: two rows with that UserID give a count of 2 and the method returns
                ' True. No matching rows give 0 and False.
                users = CType(ds.Tables(0).Rows(0).Item(0), Int32)
                If users > 0 Then
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                Throw ex
            End Try


        End Function


#End Region

        ''' <summary>
        ''' Returns the highest ExecutiveID in ExecutiveRegister, or 0 when the table has no rows.
        ''' </summary>
        Public Shared Function GetMaxExecID(ByVal Con As DbConnection, ByVal Trans As DbTransaction) As Integer
            Dim command As DbCommand
            Dim ExecID As Integer
            Try
                command = Factory.CreateCommand(Con)
                With command
                    .Connection = Con
                    .CommandText = "SELECT MAX(ExecutiveID) FROM ExecutiveRegister "
                    ' Setting Trans makes the query run inside the caller's transaction, so it
                    ' sees rows that transaction has already inserted.
                    .Transaction = Trans
                End With

                Dim Adpt As DbDataAdapter = Factory.CreateAdapter(command)
                Dim ds As New DataSet
                Adpt.Fill(ds)
                ' MAX over an empty table yields one row holding NULL, which arrives as DBNull and
                ' is mapped to 0. For IDs 3, 7 and 12 the result is 12.
                If IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                    ExecID = 0
                Else
                    ExecID = CType(ds.Tables(0).Rows(0).Item(0), Int32)
                End If

            Catch ex As Exception
                Throw ex
            End Try

            Return ExecID
        End Function


    End Class

    '------------------------------------------------------------------------------------------------------------------------
    ' Represents the record in the table PNetAdminUser
    '------------------------------------------------------------------------------------------------------------------------
    <Serializable()> _
    Public Class PNetAdminUser
        Inherits GenericPNetAdminUser

#Region " Constructors "
        ''' <summary>
        ''' Creates an uninitialized instance.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection)
            ' Delegates with no transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Creates an uninitialized instance which executes within the given transaction.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Sets ActionCommand so an admin-user instance has it even without a loaded row.
            Me.ActionCommand = CreateCommand()
        End Sub

        ''' <subject>
        ''' Creates an initialized instance
        ''' </subject>
        ''' <param name="Condition">The WHERE clause of the query that populate the data members of this object
        ''' </param>
        ''' <exception>
        ''' PNetAdminUserNotFoundException : if no instance is found
        ''' PNetAdminUserOverflowException : if more than one instance is found
        ''' </exception>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            ' Keeps the transaction and requests no lock.
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            ' Only the lock flag is taken from the caller; the lock type remains NoLock.
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        ''' <subject>
        ''' Creates an initialized instance
        ''' </subject>
        ''' <param name="Condition">The WHERE clause of the query that populate the data members of this object
        ''' </param>
        ''' <exception>
        ''' PNetAdminUserNotFoundException : if no instance is found
        ''' PNetAdminUserOverflowException : if more than one instance is found
        ''' </exception>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            Me.ActionCommand = CreateCommand()
            Try
                ' The load runs right after ActionCommand is created. Any failure propagates, so
                ' no partly loaded PNetAdminUser reaches the caller.
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As PNetAdminUserNotFoundException
                Throw ex
            Catch ex As PNetAdminUserOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#Region " Methods "

        ''' <mtag>
        ''' Fills the reader values into data members.
        ''' </mtag>
        ''' <param name="Reader">The IDataReader interface
        ''' </param>
        ''' <exception>
        ''' PNetAdminUserNotFoundException : if no instance is found
        ''' PNetAdminUserOverflowException : if more than one instance is found
        ''' </exception>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                ' Ignores the Reader argument and runs the SELECT from CreateSelectQuery on its
                ' own command within Me.Transaction.
                Dim Command As DbCommand = CreateCommand()
                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                End With
                Dim ObjReader As DbDataReader = Command.ExecuteReader()

                If ObjReader.HasRows Then
                    ObjReader.Read()
                    ' This inner Try closes the reader and disposes the command if copying the
                    ' columns fails. The bare Throw then rethrows the original exception
                    ' unchanged, so the outer handlers still see its real type.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(ObjReader)
                    Catch
                        ObjReader.Close()
                        Command.Dispose()
                        Throw
                    End Try
                    ' A second row after a successful mapping means the condition was not unique,
                    ' which raises PNetAdminUserOverflowException.
                    If ObjReader.Read() Then
                        ObjReader.Close()
                        Command.Dispose()
                        Throw New PNetAdminUserOverflowException(Me.Condition)
                    End If
                    ObjReader.Close()
                    Command.Dispose()
                Else
                    ObjReader.Close()
                    Command.Dispose()
                    ' No rows leads to PNetAdminUserNotFoundException, raised after the reader and
                    ' command are released.
                    Throw New PNetAdminUserNotFoundException(Me.Condition)
                End If
            Catch ex As PNetAdminUserNotFoundException
                Throw ex
            Catch ex As PNetAdminUserOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

    End Class


    '---------------------------------------------------------------------------
    ' Represents the record in the table PNetAdvtis
    '---------------------------------------------------------------------------
    <Serializable()> _
    Public Class PNetAdvtis
        Inherits GenericPNetAdvtis

#Region " Constructors "
        ''' <summary>
        ''' Creates an uninitialized instance.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection)
            ' Delegates with no transaction.
            Me.New(Connection, Nothing)
        End Sub

        ''' <summary>
        ''' Creates an uninitialized instance which executes within the given transaction.
        ''' </summary>
        Public Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' Sets ActionCommand on the path that does not load a row.
            Me.ActionCommand = CreateCommand()
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            ' Keeps the caller's transaction but requests no lock.
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            ' The lock type stays DBRowLockType.NoLock regardless of IsLockRequired.
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        ''' <subject>
        ''' Creates an initialized instance with an IDataReader
        ''' </subject>
        ''' <param name="Condition">The WHERE clause of the select query
        ''' </param>
        ''' <exception>
        ''' PNetAdvtisNotFoundException : if no instance is found
        ''' PNetAdvtisOverflowException: if more than one instance is found
        ''' </exception>
        Public Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            Me.ActionCommand = CreateCommand()
            Try
                ' Construction succeeds only when Condition matches exactly one PNetAdvtis row.
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As PNetAdvtisNotFoundException
                Throw ex
            Catch ex As PNetAdvtisOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region

#Region " Methods "

        ''' <mtag>
        ''' Fills the reader values into data members.
        ''' </mtag>
        ''' <param name="Reader">The IDataReader interface
        ''' </param>
        ''' <exception>
        ''' PNetAdvtisNotFoundException : if no instance is found
        ''' PNetAdvtisOverflowException: if more than one instance is found
        ''' </exception>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Try
                ' A dedicated command is built for the load. The Reader argument is not used.
                Dim Command As DbCommand = CreateCommand()
                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Me.Connection
                    .Transaction = Me.Transaction
                End With
                Dim ObjReader As DbDataReader = Command.ExecuteReader()

                If ObjReader.HasRows Then
                    ObjReader.Read()
                    ' This uses the same guarded mapping as PNetAdminUser: a failure while copying
                    ' the columns releases the reader and command before the original exception
                    ' propagates.
                    Try
                        MyBase.SetFieldValuesToFieldMembers(ObjReader)
                    Catch
                        ObjReader.Close()
                        Command.Dispose()
                        Throw
                    End Try
                    ' Example: a condition matching three rows copies the first, finds the second,
                    ' and throws PNetAdvtisOverflowException without reading the third.
                    If ObjReader.Read() Then
                        ObjReader.Close()
                        Command.Dispose()
                        Throw New PNetAdvtisOverflowException(Me.Condition)
                    End If
                    ObjReader.Close()
                    Command.Dispose()
                Else
                    ObjReader.Close()
                    Command.Dispose()
                    ' When nothing matches, the reader and command are released and
                    ' PNetAdvtisNotFoundException carries the condition.
                    Throw New PNetAdvtisNotFoundException(Me.Condition)
                End If
            Catch ex As PNetAdvtisNotFoundException
                Throw ex
            Catch ex As PNetAdvtisOverflowException
                Throw ex
            Catch ex As Exception
                ' As in the other catches, the same exception object is rethrown, so callers can
                ' catch it by its own type.
                Throw ex
            End Try
        End Sub

#End Region

    End Class

End Namespace
