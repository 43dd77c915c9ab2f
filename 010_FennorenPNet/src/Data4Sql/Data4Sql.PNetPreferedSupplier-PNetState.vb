' Wraps five database tables in classes that take their field members and query building from
' Generic base types, and adds single-row loading plus a few lookups. Each class works the same
' way. A constructor given a Condition calls the base constructor and creates ActionCommand.
' SetFieldValuesToFieldMembers then runs the base's CreateSelectQuery on the stored Connection and
' Transaction and copies exactly one returned row into the inherited fields. Zero rows raise the
' class's NotFound exception and more than one raise its Overflow exception, both carrying the
' Condition. Shared functions build commands through Factory and fill new DataSet or DataTable
' objects, while the preferred-supplier class calls stored procedures on its own Connection and
' Transaction.
Imports System
Imports System.Data
Imports System.Data.Common
Imports Fennoren
Imports Fennoren.PNet.Data4Sql


Namespace Data4Sql
'CLASS STATE IMPLEMENTATION STARTS HERE  
#Region "PNetState"
    ''' <summary>
    ''' Keeps one state row in the fields inherited from GenericPNetState. Constructors without a
    ''' Condition only prepare ActionCommand, while those with one load the row at once, so
    ''' construction itself fails if the row is missing or duplicated. GetStateNameAndCode is shared
    ''' and needs no instance.
    ''' </summary>
    <Serializable()> _
     Public Class PNetState : Inherits GenericPNetState

#Region "Constructs"

        ''' <summary>
        ''' Chains to the two-argument constructor with Transaction set to Nothing, so commands the
        ''' instance later builds carry no transaction.
        ''' </summary>
        Sub New(ByVal Connection As DbConnection)
            Me.New(Connection, Nothing)
        End Sub

        Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ' ActionCommand is created after the base constructor has run; every constructor in
            ' this file repeats this step, so a new overload must do the same or ActionCommand
            ' stays unset.
            ActionCommand = CreateCommand()
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            ' Supplies the defaults, no lock required and DBRowLockType.NoLock. Every shorter
            ' Condition overload funnels into the five-argument constructor below.
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            ' Condition must reach the base before the load below, because the select query and
            ' both exception types use Me.Condition.
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ActionCommand = CreateCommand()
            ' Construction either completes with the fields filled or throws. The handlers rethrow
            ' the typed exceptions and any other error to the caller and add no cleanup of their
            ' own, because the load method releases its reader and command itself.
            Try
                ' Nothing is passed because the override ignores its Reader argument and opens its
                ' own reader from CreateSelectQuery.
                SetFieldValuesToFieldMembers(Nothing)
            Catch nex As PNetStateNotFoundException
                Throw nex
            Catch oex As PNetStateOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#Region "Methods/Functions"

        ''' <summary>
        ''' Loads exactly one row. Example: a Condition matching 0 rows throws
        ''' PNetStateNotFoundException. One row fills the fields and returns. Two or more rows fill
        ''' the fields from the first and then throw PNetStateOverflowException.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Dim Command As DbCommand
            Dim Rdr As DbDataReader
            Try
                'Extract record from the DataBase for the given condition and set the retrieved values to the field members of this class
                Command = CreateCommand()
                With Command
                    ' Assigning Transaction matters. Providers such as SqlClient reject a command
                    ' on a connection with a pending local transaction unless the command is
                    ' enlisted in it.
                    .CommandText = CreateSelectQuery()
                    .Connection = Connection
                    .Transaction = Transaction
                End With

                ' ExecuteReader needs Connection to be open already. Unlike the adapter Fill used
                ' by the shared lookups, it does not open a closed connection itself.
                Rdr = Command.ExecuteReader()

                ' HasRows separates the empty case before any Read, so the not-found branch never
                ' calls the base copy.
                If Rdr.HasRows = True Then
                    Rdr.Read()      'read only 1st record returned from SQL query. 
                    ' The base copies the current row into the field members. It runs before the
                    ' second Read, so on overflow the fields already hold the first row's values
                    ' even though an exception follows.
                    MyBase.SetFieldValuesToFieldMembers(Rdr)

                    ' A second successful Read means the Condition was not unique. The reader and
                    ' command are released before the throw because the typed catch below rethrows
                    ' without cleanup.
                    If Rdr.Read = True Then
                        Rdr.Close()
                        Command.Dispose()
                        Throw New PNetStateOverflowException(Me.Condition)
                    End If

                    ' This is the normal exit. Closing the reader frees the connection for the
                    ' next command, which matters where a connection allows only one open reader.
                    Rdr.Close()
                    Command.Dispose()
                Else
                    Rdr.Close()
                    Command.Dispose()
                    Throw New PNetStateNotFoundException(Me.Condition)
                End If

            Catch nex As PNetStateNotFoundException
                ' The typed exceptions are caught first so they bypass the generic handler. Their
                ' reader and command were already closed where they were thrown.
                Throw nex
            Catch oex As PNetStateOverflowException
                Throw oex
            Catch ex As Exception
                ' Any other failure lands here, such as a query error or an error in the base
                ' copy. Rdr or Command may still be Nothing if CreateCommand or ExecuteReader
                ' threw, hence the checks.
                If Rdr IsNot Nothing Then Rdr.Close()
                If Command IsNot Nothing Then Command.Dispose()
                Throw ex
            End Try
        End Sub

#End Region

#Region " Custom Methods/Functions"

        ''' <summary>
        ''' Returns every state's name and code, sorted by name, in the first table of a new
        ''' DataSet. The function is shared, so it needs only a connection, and it sets no
        ''' transaction on the command.
        ''' </summary>
        Public Shared Function GetStateNameAndCode(ByVal Con As DbConnection) As DataSet
            Dim SqlCmd As String
            Dim Cmd As DbCommand
            Dim DBAdapter As DbDataAdapter
            Dim DS As DataSet = New DataSet

            Try
                SqlCmd = "SELECT StateName,StateCode from PNetState ORDER BY StateName"
                ' Factory supplies the command and the adapter for all the shared lookups in this
                ' file. The connection is assigned again in the With block that follows.
                Cmd = Factory.CreateCommand(Con)

                With Cmd
                    .Connection = Con
                    .CommandText = SqlCmd
                End With

                DBAdapter = Factory.CreateAdapter(Cmd)
                ' Fill opens the connection if it is closed and closes it again afterwards, so
                ' this works on an open or a closed connection. The rows land in a table that Fill
                ' adds to DS under the name Table.
                DBAdapter.Fill(DS)

            Catch ex As Exception
                Throw ex
            Finally
                ' Runs on success and on failure alike. The filled DataSet no longer needs the
                ' command once Fill has returned.
                Cmd.Dispose()

            End Try
            Return DS
        End Function

#End Region


    End Class
#End Region 'State


'CLASS PNetRegister IMPLEMENTATION STARTS HERE
#Region "PNetRegister"
    ''' <summary>
    ''' Holds one register row. Besides single-row loading it offers two shared lookups, one over
    ''' the whole PNetRegister table and one through a stored procedure.
    ''' </summary>
    <Serializable()> _
       Public Class PNetRegister : Inherits GenericPNetRegister

#Region "Constructs"

        Sub New(ByVal Connection As DbConnection)
            Me.New(Connection, Nothing)
        End Sub

        Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ActionCommand = CreateCommand()
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ActionCommand = CreateCommand()

            Try
                ' Loads the register row during construction. A missing or duplicated row surfaces
                ' as PNetRegisterNotFoundException or PNetRegisterOverflowException, which the
                ' handlers pass on.
                SetFieldValuesToFieldMembers(Nothing)
            Catch nex As PNetRegisterNotFoundException
                Throw nex
            Catch oex As PNetRegisterOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#Region "Methods/Functions"

        ''' <summary>
        ''' Follows the same single-row rule as PNetState. Zero rows throw
        ''' PNetRegisterNotFoundException, one row fills the fields, and a second row throws
        ''' PNetRegisterOverflowException after the first row has been copied.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Dim Command As DbCommand
            Dim Rdr As DbDataReader
            Try
                'Extract record from the DataBase for the given condition and set the retrieved values to the field members of this class
                Command = CreateCommand()

                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Connection
                    .Transaction = Transaction
                End With

                Rdr = Command.ExecuteReader()

                ' Only the branch with rows reaches the base copy. An empty result goes straight
                ' to the not-found exception with the fields left untouched.
                If Rdr.HasRows = True Then
                    Rdr.Read()      'read only 1st record returned from SQL query. 
                    MyBase.SetFieldValuesToFieldMembers(Rdr)

                    If Rdr.Read = True Then
                        Rdr.Close()
                        Command.Dispose()
                        Throw New PNetRegisterOverflowException(Me.Condition)
                    End If

                    Rdr.Close()
                    Command.Dispose()
                Else
                    Rdr.Close()
                    Command.Dispose()
                    Throw New PNetRegisterNotFoundException(Me.Condition)
                End If

            Catch nex As PNetRegisterNotFoundException
                Throw nex
            Catch oex As PNetRegisterOverflowException
                Throw oex
            Catch ex As Exception
                ' Reached only for errors other than the two register exceptions. Either object
                ' may still be Nothing at this point.
                If Rdr IsNot Nothing Then Rdr.Close()
                If Command IsNot Nothing Then Command.Dispose()
                Throw ex
            End Try
        End Sub

#End Region

#Region "Custom Methods"

        ''' <summary>
        ''' Returns every column and row of PNetRegister in one DataTable. Trans lets the read join
        ''' a caller's transaction, and passing Nothing reads outside one.
        ''' </summary>
        Public Shared Function GetMembers(ByVal Con As DbConnection, ByVal Trans As DbTransaction) As DataTable

            Dim SqlCmd As String
            Dim Cmd As DbCommand
            Dim DBAdapter As DbDataAdapter
            Dim Dt As New DataTable

            Try
                SqlCmd = "Select * from PNetRegister"
                Cmd = Factory.CreateCommand(Con)
                With Cmd
                    .Connection = Con
                    .Transaction = Trans
                    .CommandText = SqlCmd
                End With
                DBAdapter = Factory.CreateAdapter(Cmd)
                ' Filling a DataTable directly gives the caller the rows without a table lookup.
                ' Because of Select *, the columns follow the table's current schema.
                DBAdapter.Fill(Dt)

            Catch ex As Exception
                Throw ex
            Finally
                Cmd.Dispose()
            End Try
            Return Dt
        End Function

        ''' <summary>
        ''' Runs stored procedure PnSp_AList4WholeSalers with no parameters and no transaction. Each
        ''' result set it returns becomes a separate table in the returned DataSet, in the order
        ''' produced.
        ''' </summary>
        Public Shared Function GetWholeSalers(ByVal Con As DbConnection) As DataSet

            Dim Cmd As DbCommand
            Dim DBAdapter As DbDataAdapter
            Dim Dt As New DataTable
            Dim ds As New DataSet

            Try
                Cmd = Factory.CreateCommand(Con)
                With Cmd
                    .Connection = Con
                    .CommandText = "PnSp_AList4WholeSalers"
                    ' StoredProcedure makes the provider treat CommandText as a procedure name
                    ' rather than as SQL text.
                    .CommandType = CommandType.StoredProcedure
                End With
                DBAdapter = Factory.CreateAdapter(Cmd)
                DBAdapter.Fill(ds)

            Catch ex As Exception
                Throw ex
            Finally
                Cmd.Dispose()
            End Try
            Return ds
        End Function

#End Region

    End Class
#End Region 'PNetRegister

#Region "PNetRegisterTemp"
    ''' <summary>
    ''' Applies the same pattern to the temporary register table, with its own NotFound and Overflow
    ''' exception types and its own GetMembers lookup.
    ''' </summary>
    <Serializable()>
    Public Class PNetRegisterTemp
        Inherits GenericPNetRegisterTemp

        Sub New(ByVal Connection As DbConnection)
            Me.New(Connection, Nothing)
        End Sub

        Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ActionCommand = CreateCommand()
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ActionCommand = CreateCommand()

            Try
                ' Loads the row during construction. The override below decides the zero, one and
                ' many-row outcomes.
                SetFieldValuesToFieldMembers(Nothing)
            Catch nex As PNetRegisterTempNotFoundException
                Throw nex
            Catch oex As PNetRegisterTempOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Example: a Condition matching two temporary register rows copies the first into the
        ''' fields. The second Read then returns True, and PNetRegisterTempOverflowException is
        ''' thrown with that Condition.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Dim Command As DbCommand
            Dim Rdr As DbDataReader
            Try
                'Extract record from the DataBase for the given condition and set the retrieved values to the field members of this class
                Command = CreateCommand()

                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Connection
                    .Transaction = Transaction
                End With

                Rdr = Command.ExecuteReader()

                If Rdr.HasRows = True Then
                    Rdr.Read()      'read only 1st record returned from SQL query. 
                    MyBase.SetFieldValuesToFieldMembers(Rdr)

                    If Rdr.Read = True Then
                        Rdr.Close()
                        Command.Dispose()
                        Throw New PNetRegisterTempOverflowException(Me.Condition)
                    End If

                    Rdr.Close()
                    Command.Dispose()
                Else
                    Rdr.Close()
                    Command.Dispose()
                    Throw New PNetRegisterTempNotFoundException(Me.Condition)
                End If

            Catch nex As PNetRegisterTempNotFoundException
                Throw nex
            Catch oex As PNetRegisterTempOverflowException
                Throw oex
            Catch ex As Exception
                If Rdr IsNot Nothing Then Rdr.Close()
                If Command IsNot Nothing Then Command.Dispose()
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Reads all of PNetRegisterTemp under the optional Trans. It matches
        ''' PNetRegister.GetMembers except for the table name, and Select * lets column changes pass
        ''' through without code changes.
        ''' </summary>
        Public Shared Function GetMembers(ByVal Con As DbConnection, ByVal Trans As DbTransaction) As DataTable
            Dim SqlCmd As String
            Dim Cmd As DbCommand
            Dim DBAdapter As DbDataAdapter
            Dim Dt As New DataTable

            Try
                SqlCmd = "Select * from PNetRegisterTemp"
                Cmd = Factory.CreateCommand(Con)
                With Cmd
                    .Connection = Con
                    .Transaction = Trans
                    .CommandText = SqlCmd
                End With
                DBAdapter = Factory.CreateAdapter(Cmd)
                DBAdapter.Fill(Dt)

            Catch ex As Exception
                Throw ex
            Finally
                Cmd.Dispose()
            End Try
            Return Dt
        End Function

    End Class

#End Region

#Region "PNetProduct"
    ''' <summary>
    ''' Wraps a product row. Only construction and single-row loading are defined here; every other
    ''' member comes from GenericPNetProduct.
    ''' </summary>
    <Serializable()> _
   Public Class PNetProduct : Inherits GenericPNetProduct

#Region "Constructs"

        Sub New(ByVal Connection As DbConnection)
            Me.New(Connection, Nothing)
        End Sub

        Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ActionCommand = CreateCommand()
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ActionCommand = CreateCommand()

            Try
                ' A Condition-based construction is where callers meet
                ' PNetProductNotFoundException and PNetProductOverflowException.
                SetFieldValuesToFieldMembers(Nothing)
            Catch nex As PNetProductNotFoundException
                Throw nex
            Catch oex As PNetProductOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#Region "Methods/Functions"

        ''' <summary>
        ''' Follows the same flow as the other overrides. The reader must be closed on every path
        ''' before the connection is reused, which is why each branch closes it before leaving.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Dim Command As DbCommand
            Dim Rdr As DbDataReader
            Try
                'Extract record from the DataBase for the given condition and set the retrieved values to the field members of this class
                Command = CreateCommand()

                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Connection
                    .Transaction = Transaction
                End With

                Rdr = Command.ExecuteReader()

                If Rdr.HasRows = True Then
                    Rdr.Read()      'read only 1st record returned from SQL query. 
                    MyBase.SetFieldValuesToFieldMembers(Rdr)

                    If Rdr.Read = True Then
                        Rdr.Close()
                        Command.Dispose()
                        Throw New PNetProductOverflowException(Me.Condition)
                    End If

                    Rdr.Close()
                    Command.Dispose()
                Else
                    Rdr.Close()
                    Command.Dispose()
                    Throw New PNetProductNotFoundException(Me.Condition)
                End If

            Catch nex As PNetProductNotFoundException
                Throw nex
            Catch oex As PNetProductOverflowException
                Throw oex
            Catch ex As Exception
                If Rdr IsNot Nothing Then Rdr.Close()
                If Command IsNot Nothing Then Command.Dispose()
                Throw ex
            End Try
        End Sub

#End Region

    End Class
#End Region 'PNetProduct

    ''' <summary>
    ''' Holds preferred-supplier rows. Its instance methods call stored procedures on the object's
    ''' Connection and Transaction, so building the object with a caller's transaction puts the
    ''' deletes, reads and count inside that transaction.
    ''' </summary>
    <System.Serializable()> _
    Public Class PNetPreferedSupplier
        Inherits GenericPNetPreferedSupplier

#Region "constructors"

        Sub New(ByVal Connection As DbConnection)
            Me.New(Connection, Nothing)
        End Sub

        Sub New(ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            MyBase.New(Connection, Transaction)
            ActionCommand = CreateCommand()
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection)
            Me.New(Condition, Connection, Nothing, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction)
            Me.New(Condition, Connection, Transaction, False, DBRowLockType.NoLock)
        End Sub

        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean)
            Me.New(Condition, Connection, Transaction, IsLockRequired, DBRowLockType.NoLock)
        End Sub


        Sub New(ByVal Condition As String, ByVal Connection As DbConnection, ByVal Transaction As DbTransaction, ByVal IsLockRequired As Boolean, ByVal LockType As DBRowLockType)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired, LockType)
            ActionCommand = CreateCommand()
            Try
                ' Loads the row during construction, as in the classes above. Callers should
                ' expect PNetPreferedSupplierNotFoundException or
                ' PNetPreferedSupplierOverflowException.
                SetFieldValuesToFieldMembers(Nothing)
            Catch nex As PNetPreferedSupplierNotFoundException
                Throw nex
            Catch oex As PNetPreferedSupplierOverflowException
                Throw oex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#Region "Methods/Functions"

        ''' <summary>
        ''' Applies the same zero, one or many-row rule to the preferred-supplier table through the
        ''' base's CreateSelectQuery.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
            Dim Command As DbCommand
            Dim Rdr As DbDataReader
            Try
                'Extract record from the DataBase for the given condition and set the retrieved values to the field members of this class
                Command = CreateCommand()

                With Command
                    .CommandText = CreateSelectQuery()
                    .Connection = Connection
                    .Transaction = Transaction
                End With

                Rdr = Command.ExecuteReader()

                If Rdr.HasRows = True Then
                    Rdr.Read()      'read only 1st record returned from SQL query. 
                    MyBase.SetFieldValuesToFieldMembers(Rdr)

                    If Rdr.Read = True Then
                        Rdr.Close()
                        Command.Dispose()
                        Throw New PNetPreferedSupplierOverflowException(Me.Condition)
                    End If

                    Rdr.Close()
                    Command.Dispose()
                Else
                    Rdr.Close()
                    Command.Dispose()
                    Throw New PNetPreferedSupplierNotFoundException(Me.Condition)
                End If

            Catch nex As PNetPreferedSupplierNotFoundException
                Throw nex
            Catch oex As PNetPreferedSupplierOverflowException
                Throw oex
            Catch ex As Exception
                If Rdr IsNot Nothing Then Rdr.Close()
                If Command IsNot Nothing Then Command.Dispose()
                Throw ex
            End Try
        End Sub

#End Region

#Region "Custom function"
        ''' <summary>
        ''' Removes the preferred-supplier rows for one customer. The command is given the
        ''' instance's Transaction, so it runs inside it.
        ''' </summary>
        Public Sub DelPNetPreferedSuppliers(ByVal CustomerCode As String)

            Dim Command As DbCommand
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    ' The name passed to CreateParameter must correspond to the procedure's
                    ' CustomerCode parameter, because the call supplies it by name.
                    .CommandText = "ssp_DelPNetPreferedSuppliers"
                    .Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                    ' The affected-row count is discarded, so a customer with nothing to delete
                    ' completes without an error.
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
            End Try
        End Sub

        ''' <summary>
        ''' Removes the entry for one customer and supplier pair. As with the call above, the
        ''' command is given the instance's Transaction.
        ''' </summary>
        Public Sub DeletePreferedSuppliers(ByVal CustomerCode As String, ByVal SupplierCode As String)
            Dim Command As DbCommand
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    ' Both codes go to the procedure as named parameters. As with the
                    ' single-customer delete, the row count is ignored, so a missing pair does not
                    ' raise an error.
                    .CommandText = "ssp_DeletePreferedSuppliers"
                    .Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                    .Parameters.Add(CreateParameter("SupplierCode", SupplierCode))
                    .ExecuteNonQuery()
                End With
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
            End Try
        End Sub
        ''' <summary>
        ''' Fills a new DataSet from ssp_GetPreferedSuppliers4AList for one customer. Because the
        ''' command carries the instance's Transaction, it reads within the same transaction as the
        ''' deletes made through this object.
        ''' </summary>
        Public Function GetPreferedSuppliers4AList(ByVal CustomerCode As String) As DataSet
            Dim Command As DbCommand
            Dim DataAdapter As DbDataAdapter
            Dim DesiredDs As DataSet
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_GetPreferedSuppliers4AList"
                    .Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                End With
                ' Uses the instance method CreateAdapter, not the Factory.CreateAdapter used by
                ' the shared lookups.
                DataAdapter = CreateAdapter(Command)
                DesiredDs = New DataSet
                DataAdapter.Fill(DesiredDs)
                Return DesiredDs
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                DataAdapter.Dispose()
                DesiredDs.Dispose()

            End Try
        End Function
        ''' <summary>
        ''' Has the same shape as GetPreferedSuppliers4AList but calls ssp_GetPrefSup4PNetPrefer.
        ''' The three DataSet functions differ only in the procedure they call.
        ''' </summary>
        Public Function GetPrefSup4PNetPrefer(ByVal CustomerCode As String) As DataSet
            Dim Command As DbCommand
            Dim DataAdapter As DbDataAdapter
            Dim DesiredDs As DataSet
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_GetPrefSup4PNetPrefer"
                    .Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                End With
                DataAdapter = CreateAdapter(Command)
                DesiredDs = New DataSet
                DataAdapter.Fill(DesiredDs)
                Return DesiredDs
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                DataAdapter.Dispose()
                DesiredDs.Dispose()

            End Try
        End Function

        ''' <summary>
        ''' Calls ssp_GetPrefSup4WProduct, whose name differs from the function's. Look up that
        ''' procedure, not the function name, when tracing the returned columns.
        ''' </summary>
        Public Function GetPrefSup4CustomerWise(ByVal CustomerCode As String) As DataSet
            Dim Command As DbCommand
            Dim DataAdapter As DbDataAdapter
            Dim DesiredDs As DataSet
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_GetPrefSup4WProduct"
                    .Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                End With
                DataAdapter = CreateAdapter(Command)
                DesiredDs = New DataSet
                DataAdapter.Fill(DesiredDs)
                Return DesiredDs
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
                DataAdapter.Dispose()
                DesiredDs.Dispose()

            End Try
        End Function

        ''' <summary>
        ''' Returns the single value from ssp_GetCount4PrefSupplier converted with CInt. A numeric 5
        ''' gives 5 and a Nothing result from an empty result set gives 0, while a DBNull value
        ''' makes CInt throw.
        ''' </summary>
        Public Function GetCount(ByVal CustomerCode As String) As Integer
            Dim Command As DbCommand
            Try
                Command = CreateCommand()
                With Command
                    .Connection = Connection
                    .Transaction = Transaction
                    .CommandType = CommandType.StoredProcedure
                    .CommandText = "ssp_GetCount4PrefSupplier"
                    .Parameters.Add(CreateParameter("CustomerCode", CustomerCode))
                    ' Returning from inside the With block still runs Finally, so the command is
                    ' disposed after the scalar has been read and converted.
                    Return CInt(.ExecuteScalar)
                End With
            Catch ex As Exception
                Throw ex
            Finally
                Command.Dispose()
            End Try
        End Function
#End Region
    End Class


End Namespace
