Imports System.Data.SqlClient
Imports Fennoren

''' <summary>
''' SQL Server variant of the generic print-master object. Both constructors point the base at a
''' fresh SqlCommand and the MSSQL connection type. The loading constructor then fills the members
''' from the single row matched by the base's Condition.
''' </summary>
<Serializable()> Public Class WindowsPrintMaster
    Inherits Fennoren.DShopaid.GenericWindowsPrintMaster

    ''' <summary>
    ''' Runs no query, so the members keep whatever state the base constructor gave them; only the
    ''' command object and connection type are set here.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' Set after MyBase.New returns, so these values are in place for every later call on the
        ' object but not while the base constructor itself runs.
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loading constructor: the override reads Condition, Connection and Transaction back from the
    ''' base and runs the query at once. The caller either receives a filled object or gets the
    ''' not-found or overflow exception out of New.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'Initializing Action Command and Connection for this Retrieved object

        MyBase.ActionCommand = New SqlCommand()
        ' Both settings must be in place before the load below, since the object reports itself as
        ' MSSQL from here on.
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            ' Nothing is passed because the override never uses its Reader argument; it opens its
            ' own reader from Condition and hands that one to the base mapping.
            SetFieldValuesToFieldMembers(Nothing)
        Catch WindowsPrint_NF_Exception As Fennoren.DShopaid.WindowsPrintMasterNotFoundException
            ' The handlers rethrow each exception as caught, so not-found, overflow and any other
            ' database error all leave the constructor with their own types.
            Throw WindowsPrint_NF_Exception
        Catch WindowsPrint_OF_Exception As Fennoren.DShopaid.WindowsPrintMasterOverflowException
            Throw WindowsPrint_OF_Exception
        Catch RetError As Exception
            Throw RetError
        End Try
    End Sub

    ''' <summary>
    ''' Demands exactly one matching row. Zero rows throws not-found. One row copies its values into
    ''' the members through the base overload. Two or more rows copies the first row and then throws
    ''' overflow. The Reader parameter is ignored in favour of a reader built from Condition.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)


        'Initialize Local Declarations
        Dim SingleCriteria As String
        Dim WindowsPrintCmd As SqlCommand
        Dim WindowsPrintReader As SqlDataReader

        Try
            'Initialize Variables

            SingleCriteria = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            ' Condition goes in verbatim after WHERE, so it must be a complete SQL Server
            ' predicate; an empty Condition leaves a bare WHERE and ExecuteReader fails with a
            ' syntax error.
            WindowsPrintCmd = New SqlCommand(SingleCriteria, MyBase.Connection)
            ' The base transaction is attached so the read joins the caller's unit of work;
            ' SqlClient also requires a command on a connection with an open local transaction to
            ' carry that transaction.
            WindowsPrintCmd.Transaction = MyBase.Transaction
            WindowsPrintReader = WindowsPrintCmd.ExecuteReader()

            ' HasRows reports whether anything matched without moving the cursor, which separates
            ' the not-found path from the load path.
            If WindowsPrintReader.HasRows Then
                WindowsPrintReader.Read()
                ' The base overload receives the reader already positioned on the first row by the
                ' Read just above.
                MyBase.SetFieldValuesToFieldMembers(WindowsPrintReader)

                ' A second Read probes for another match. It runs after the mapping, so when
                ' overflow is thrown the members already hold the first row's values.
                If WindowsPrintReader.Read Then
                    ' Closed before throwing; the IsClosed test in Finally then skips a second
                    ' Close.
                    WindowsPrintReader.Close()
                    WindowsPrintCmd.Dispose()
                    Throw New Fennoren.DShopaid.WindowsPrintMasterOverflowException(MyBase.Condition)
                End If

                WindowsPrintReader.Close()
                WindowsPrintCmd.Dispose()
            Else
                WindowsPrintReader.Close()
                WindowsPrintCmd.Dispose()
                ' The Condition text travels in the exception, so the caller can see which
                ' predicate matched nothing.
                Throw New Fennoren.DShopaid.WindowsPrintMasterNotFoundException(MyBase.Condition)
            End If

        Catch WindowsPrint_NF_Exception As Fennoren.DShopaid.WindowsPrintMasterNotFoundException
            Throw WindowsPrint_NF_Exception
        Catch WindowsPrint_OF_Exception As Fennoren.DShopaid.WindowsPrintMasterOverflowException
            Throw WindowsPrint_OF_Exception
        Catch RetError As Exception
            Throw RetError
        Finally
            ' Covers paths where ExecuteReader or the base mapping throws before the explicit
            ' closes. The reader must be shut because a SqlConnection without MARS refuses a new
            ' command while a reader is still open on it.
            If WindowsPrintReader IsNot Nothing AndAlso WindowsPrintReader.IsClosed = False Then WindowsPrintReader.Close()
            ' Disposing a command that a branch above already disposed does no harm, so this line
            ' runs on every path.
            If WindowsPrintCmd IsNot Nothing Then WindowsPrintCmd.Dispose()
        End Try
    End Sub


End Class
''' <summary>
''' SQL Server variant of the generic print-setting object, loaded the same way as
''' WindowsPrintMaster. It adds a shared helper that reports the highest SettingNo in use.
''' </summary>
<Serializable()> Public Class WindowsPrintSetting
    Inherits Fennoren.DShopaid.GenericWindowsPrintSetting

    ''' <summary>
    ''' Creates the object without touching the database; only the SqlCommand and connection type
    ''' are assigned.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Queries immediately. An object built with this overload always went through a successful
    ''' single-row load, because any failure surfaces from New.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'Initializing Action Command and Connection for this Retrieved object

        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            ' The override builds its own reader from the base Condition, so no reader is
            ' supplied.
            SetFieldValuesToFieldMembers(Nothing)
        Catch WindowsPrint_NF_Exception As Fennoren.DShopaid.WindowsPrintSettingNotFoundException
            Throw WindowsPrint_NF_Exception
        Catch WindowsPrint_OF_Exception As Fennoren.DShopaid.WindowsPrintSettingOverflowException
            Throw WindowsPrint_OF_Exception
        Catch RetError As Exception
            Throw RetError
        End Try
    End Sub

    ''' <summary>
    ''' The same one-row rule as WindowsPrintMaster applies: zero rows gives
    ''' WindowsPrintSettingNotFoundException, and more than one gives
    ''' WindowsPrintSettingOverflowException after the first row is mapped. IsLockRequired plays no
    ''' part in this query.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)


        'Initialize Local Declarations
        Dim SingleCriteria As String
        Dim WindowsPrintCmd As SqlCommand
        Dim WindowsPrintReader As SqlDataReader

        Try
            'Initialize Variables

            SingleCriteria = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            ' The statement text is built without an UPDLOCK hint even when the object was
            ' constructed with IsLockRequired True.
            WindowsPrintCmd = New SqlCommand(SingleCriteria, MyBase.Connection)
            WindowsPrintCmd.Transaction = MyBase.Transaction
            ' Runs on the caller's connection, which must already be open; nothing here opens or
            ' closes the connection itself.
            WindowsPrintReader = WindowsPrintCmd.ExecuteReader()

            If WindowsPrintReader.HasRows Then
                WindowsPrintReader.Read()
                MyBase.SetFieldValuesToFieldMembers(WindowsPrintReader)

                ' Any second row means Condition is not unique for this table, and the object
                ' refuses it even though the first row has already been copied.
                If WindowsPrintReader.Read Then
                    WindowsPrintReader.Close()
                    WindowsPrintCmd.Dispose()
                    Throw New Fennoren.DShopaid.WindowsPrintSettingOverflowException(MyBase.Condition)
                End If

                WindowsPrintReader.Close()
                WindowsPrintCmd.Dispose()
            Else
                WindowsPrintReader.Close()
                WindowsPrintCmd.Dispose()
                Throw New Fennoren.DShopaid.WindowsPrintSettingNotFoundException(MyBase.Condition)
            End If

        Catch WindowsPrint_NF_Exception As Fennoren.DShopaid.WindowsPrintSettingNotFoundException
            Throw WindowsPrint_NF_Exception
        Catch WindowsPrint_OF_Exception As Fennoren.DShopaid.WindowsPrintSettingOverflowException
            Throw WindowsPrint_OF_Exception
        Catch RetError As Exception
            Throw RetError
        Finally
            ' Safety net for exceptions from ExecuteReader or the mapping. On the normal and
            ' not-found paths, the reader was already closed above.
            If WindowsPrintReader IsNot Nothing AndAlso WindowsPrintReader.IsClosed = False Then WindowsPrintReader.Close()
            If WindowsPrintCmd IsNot Nothing Then WindowsPrintCmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the largest SettingNo in WindowsPrintSettings, or 0 when the table is empty. The
    ''' method is Shared, so it cannot use an instance's Table or Condition and names the table
    ''' directly. Example: rows holding 3, 7 and 12 return 12.
    ''' </summary>
    Public Shared Function GetLastSettingNo(ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As Integer
        Try
            Dim cmd As New SqlClient.SqlCommand
            With cmd
                .Connection = TempCon
                ' TempTrans may be Nothing for a plain read; when the connection has an open
                ' transaction, it must be passed here for SqlClient to accept the command.
                .Transaction = TempTrans
                ' MAX always yields exactly one row. Its value is NULL when no rows exist, which
                ' is the case the IsDBNull check below handles.
                .CommandText = "Select Max(SettingNo) from WindowsPrintSettings"
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the query run without a time limit instead of the
                ' default 30 seconds.
                .CommandTimeout = 0
            End With
            Dim Reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
            Dim SettingNo As Integer
            ' SettingNo starts at 0, so an empty table yields 0. A non-null value is narrowed to
            ' Integer through late-bound conversion from the column's type.
            If Reader.Read AndAlso Not IsDBNull(Reader(0)) Then SettingNo = Reader(0)
            Reader.Close()
            ' The reader is closed before returning so the connection can run the next command.
            Return SettingNo
        Catch RetError As Exception
            Throw RetError
        End Try
    End Function

End Class
''' <summary>
''' SQL Server variant of the generic WPrintSetting object. Unlike the two classes above, its load
''' honours IsLockRequired by adding an update-lock hint to the query.
''' </summary>
<Serializable()> Public Class WPrintSetting
    Inherits Fennoren.DShopaid.GenericWPrintSetting

    ''' <summary>
    ''' No query runs; the members stay as the base constructor left them.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Passing IsLockRequired True makes the immediate load take an update lock on the matched row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'Initializing Action Command and Connection for this Retrieved object

        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            ' The override ignores this argument and reads with its own command.
            SetFieldValuesToFieldMembers(Nothing)
        Catch WPrintSetting_NF_Exception As Fennoren.DShopaid.WPrintSettingNotFoundException
            Throw WPrintSetting_NF_Exception
        Catch WPrintSetting_OF_Exception As Fennoren.DShopaid.WPrintSettingOverflowException
            Throw WPrintSetting_OF_Exception
        Catch RetError As Exception
            Throw RetError
        End Try
    End Sub

    ''' <summary>
    ''' The one-row rule matches WindowsPrintMaster, with WPrintSetting exception types. The query
    ''' text depends on IsLockRequired, so a locked read should run inside a transaction supplied at
    ''' construction.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)


        'Initialize Local Declarations
        Dim SingleCriteria As String
        Dim WPrintSettingCmd As SqlCommand
        Dim WPrintSettingReader As SqlDataReader

        Try
            'Initialize Variables

            If MyBase.IsLockRequired Then
                ' UPDLOCK makes SQL Server hold update locks on the rows it reads until the
                ' transaction ends. Another reader asking for the same lock waits instead of
                ' reading a row about to change. Without a transaction, the lock is released as
                ' soon as the statement completes.
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            WPrintSettingCmd = New SqlCommand(SingleCriteria, MyBase.Connection)
            ' The lock belongs to this transaction, which is why the base transaction has to be
            ' attached before ExecuteReader.
            WPrintSettingCmd.Transaction = MyBase.Transaction
            WPrintSettingReader = WPrintSettingCmd.ExecuteReader()

            If WPrintSettingReader.HasRows Then
                WPrintSettingReader.Read()
                ' Values come from the first matching row only; the next Read decides whether that
                ' row was unique.
                MyBase.SetFieldValuesToFieldMembers(WPrintSettingReader)

                ' On overflow, the update locks taken on the scanned rows remain held by the
                ' transaction even though an exception is thrown.
                If WPrintSettingReader.Read Then
                    WPrintSettingReader.Close()
                    WPrintSettingCmd.Dispose()
                    Throw New Fennoren.DShopaid.WPrintSettingOverflowException(MyBase.Condition)
                End If

                WPrintSettingReader.Close()
                WPrintSettingCmd.Dispose()
            Else
                WPrintSettingReader.Close()
                WPrintSettingCmd.Dispose()
                Throw New Fennoren.DShopaid.WPrintSettingNotFoundException(MyBase.Condition)
            End If

        Catch WPrintSetting_NF_Exception As Fennoren.DShopaid.WPrintSettingNotFoundException
            Throw WPrintSetting_NF_Exception
        Catch WPrintSetting_OF_Exception As Fennoren.DShopaid.WPrintSettingOverflowException
            Throw WPrintSetting_OF_Exception
        Catch RetError As Exception
            Throw RetError
        Finally
            ' Releases the reader and command if the mapping or query threw. This does not release
            ' any UPDLOCK locks, which last until the transaction commits or rolls back.
            If WPrintSettingReader IsNot Nothing AndAlso WPrintSettingReader.IsClosed = False Then WPrintSettingReader.Close()
            If WPrintSettingCmd IsNot Nothing Then WPrintSettingCmd.Dispose()
        End Try
    End Sub


End Class
''' <summary>
''' SQL Server variant of the generic WPrintSettingMessage object, loading one row by Condition.
''' Like WindowsPrintMaster, it never adds a lock hint.
''' </summary>
<Serializable()> Public Class WPrintSettingMessage
    Inherits Fennoren.DShopaid.GenericWPrintSettingMessage

    ''' <summary>
    ''' Construct-only overload: nothing is read from the database.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' The IsLockRequired argument is passed to the base, but this class's load query does not
    ''' consult it.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'Initializing Action Command and Connection for this Retrieved object

        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch WPrintSettingMessage_NF_Exception As Fennoren.DShopaid.WPrintSettingMessageNotFoundException
            Throw WPrintSettingMessage_NF_Exception
        Catch WPrintSettingMessage_OF_Exception As Fennoren.DShopaid.WPrintSettingMessageOverflowException
            Throw WPrintSettingMessage_OF_Exception
        Catch RetError As Exception
            Throw RetError
        End Try
    End Sub

    ''' <summary>
    ''' Zero matches throws WPrintSettingMessageNotFoundException. Two or more matches maps the
    ''' first row and then throws WPrintSettingMessageOverflowException. Exactly one match leaves
    ''' the members filled and the reader closed.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)


        'Initialize Local Declarations
        Dim SingleCriteria As String
        Dim WPrintSettingMessageCmd As SqlCommand
        Dim WPrintSettingMessageReader As SqlDataReader

        Try
            'Initialize Variables

            SingleCriteria = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            WPrintSettingMessageCmd = New SqlCommand(SingleCriteria, MyBase.Connection)
            WPrintSettingMessageCmd.Transaction = MyBase.Transaction
            ' With no MARS, this fails if another reader is still open on the same connection, so
            ' callers must close their own readers first.
            WPrintSettingMessageReader = WPrintSettingMessageCmd.ExecuteReader()

            If WPrintSettingMessageReader.HasRows Then
                WPrintSettingMessageReader.Read()
                MyBase.SetFieldValuesToFieldMembers(WPrintSettingMessageReader)

                ' Stops at the second row; further rows are never read.
                If WPrintSettingMessageReader.Read Then
                    WPrintSettingMessageReader.Close()
                    WPrintSettingMessageCmd.Dispose()
                    Throw New Fennoren.DShopaid.WPrintSettingMessageOverflowException(MyBase.Condition)
                End If

                WPrintSettingMessageReader.Close()
                WPrintSettingMessageCmd.Dispose()
            Else
                WPrintSettingMessageReader.Close()
                WPrintSettingMessageCmd.Dispose()
                Throw New Fennoren.DShopaid.WPrintSettingMessageNotFoundException(MyBase.Condition)
            End If

        Catch WPrintSettingMessage_NF_Exception As Fennoren.DShopaid.WPrintSettingMessageNotFoundException
            Throw WPrintSettingMessage_NF_Exception
        Catch WPrintSettingMessage_OF_Exception As Fennoren.DShopaid.WPrintSettingMessageOverflowException
            Throw WPrintSettingMessage_OF_Exception
        Catch RetError As Exception
            Throw RetError
        Finally
            ' Runs on every exit; the IsClosed guard keeps the Close from repeating after the
            ' explicit closes above.
            If WPrintSettingMessageReader IsNot Nothing AndAlso WPrintSettingMessageReader.IsClosed = False Then WPrintSettingMessageReader.Close()
            If WPrintSettingMessageCmd IsNot Nothing Then WPrintSettingMessageCmd.Dispose()
        End Try
    End Sub

End Class

''' <summary>
''' SQL Server variant of the generic WsConversionAbstract object. Its single-row load takes an
''' update lock when the object was constructed with IsLockRequired True.
''' </summary>
<Serializable()> Public Class WsConversionAbstract
    Inherits Fennoren.DShopaid.GenericWsConversionAbstract

    ''' <summary>
    ''' Leaves the object unloaded; only the SQL Server command and connection type are configured.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads immediately. A failed lookup means New itself throws, so no half-constructed object
    ''' reaches the caller.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'Initializing Action Command and Connection for this Retrieved object

        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            ' The reader argument is unused by the override, which queries by Condition itself.
            SetFieldValuesToFieldMembers(Nothing)
        Catch WsConversionAbstract_NF_Exception As Fennoren.DShopaid.WsConversionAbstractNotFoundException
            Throw WsConversionAbstract_NF_Exception
        Catch WsConversionAbstract_OF_Exception As Fennoren.DShopaid.WsConversionAbstractOverflowException
            Throw WsConversionAbstract_OF_Exception
        Catch RetError As Exception
            Throw RetError
        End Try
    End Sub
    ''' <summary>
    ''' Applies the one-row rule with the WsConversionAbstract exception types. The query takes the
    ''' UPDLOCK form when IsLockRequired is set.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)


        'Initialize Local Declarations
        Dim SingleCriteria As String
        Dim WsConversionAbstractCmd As SqlCommand
        Dim WsConversionAbstractReader As SqlDataReader

        Try
            ' IsLockRequired is read from the base at load time, so it reflects the value given to
            ' the loading constructor.
            If MyBase.IsLockRequired Then
                ' The hint sits between the table name and WHERE, where SQL Server expects table
                ' hints. Example: with Condition "A = 1", the text reads SELECT * FROM <Table>
                ' WITH (UPDLOCK) WHERE A = 1.
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            WsConversionAbstractCmd = New SqlCommand(SingleCriteria, MyBase.Connection)
            WsConversionAbstractCmd.Transaction = MyBase.Transaction
            WsConversionAbstractReader = WsConversionAbstractCmd.ExecuteReader()

            If WsConversionAbstractReader.HasRows Then
                WsConversionAbstractReader.Read()
                MyBase.SetFieldValuesToFieldMembers(WsConversionAbstractReader)

                ' Overflow is detected only after the first row has been mapped into the members.
                If WsConversionAbstractReader.Read Then
                    WsConversionAbstractReader.Close()
                    WsConversionAbstractCmd.Dispose()
                    Throw New Fennoren.DShopaid.WsConversionAbstractOverflowException(MyBase.Condition)
                End If

                WsConversionAbstractReader.Close()
                WsConversionAbstractCmd.Dispose()
            Else
                WsConversionAbstractReader.Close()
                WsConversionAbstractCmd.Dispose()
                Throw New Fennoren.DShopaid.WsConversionAbstractNotFoundException(MyBase.Condition)
            End If

        Catch WsConversionAbstract_NF_Exception As Fennoren.DShopaid.WsConversionAbstractNotFoundException
            Throw WsConversionAbstract_NF_Exception
        Catch WsConversionAbstract_OF_Exception As Fennoren.DShopaid.WsConversionAbstractOverflowException
            Throw WsConversionAbstract_OF_Exception
        Catch RetError As Exception
            Throw RetError
        Finally
            ' Cleanup for exceptions thrown between ExecuteReader and the explicit closes.
            If WsConversionAbstractReader IsNot Nothing AndAlso WsConversionAbstractReader.IsClosed = False Then WsConversionAbstractReader.Close()
            If WsConversionAbstractCmd IsNot Nothing Then WsConversionAbstractCmd.Dispose()
        End Try
    End Sub


End Class
''' <summary>
''' SQL Server variant of the generic WsConversionDetail object, following the same
''' construct-or-load pattern and optional update lock as WsConversionAbstract.
''' </summary>
<Serializable()> Public Class WsConversionDetail
    Inherits Fennoren.DShopaid.GenericWsConversionDetail

    ''' <summary>
    ''' No database access; configures SqlCommand and MSSQL only.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Runs the lookup immediately and propagates WsConversionDetailNotFoundException or
    ''' WsConversionDetailOverflowException from New.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'Initializing Action Command and Connection for this Retrieved object

        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch WsConversionDetail_NF_Exception As Fennoren.DShopaid.WsConversionDetailNotFoundException
            Throw WsConversionDetail_NF_Exception
        Catch WsConversionDetail_OF_Exception As Fennoren.DShopaid.WsConversionDetailOverflowException
            Throw WsConversionDetail_OF_Exception
        Catch RetError As Exception
            Throw RetError
        End Try
    End Sub
    ''' <summary>
    ''' Builds the statement from Table and Condition, with UPDLOCK when requested. It then requires
    ''' exactly one row and maps it through the base overload.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)


        'Initialize Local Declarations
        Dim SingleCriteria As String
        Dim WsConversionDetailCmd As SqlCommand
        Dim WsConversionDetailReader As SqlDataReader

        Try
            ' Choosing the text before creating the command means one ExecuteReader call serves
            ' both the locked and unlocked forms.
            If MyBase.IsLockRequired Then
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            WsConversionDetailCmd = New SqlCommand(SingleCriteria, MyBase.Connection)
            WsConversionDetailCmd.Transaction = MyBase.Transaction
            WsConversionDetailReader = WsConversionDetailCmd.ExecuteReader()

            If WsConversionDetailReader.HasRows Then
                WsConversionDetailReader.Read()
                ' The base mapping reads from the current row, so it must come after the first
                ' Read and before the uniqueness probe.
                MyBase.SetFieldValuesToFieldMembers(WsConversionDetailReader)

                If WsConversionDetailReader.Read Then
                    WsConversionDetailReader.Close()
                    WsConversionDetailCmd.Dispose()
                    ' Reaching here means Condition matched at least two rows.
                    Throw New Fennoren.DShopaid.WsConversionDetailOverflowException(MyBase.Condition)
                End If

                WsConversionDetailReader.Close()
                WsConversionDetailCmd.Dispose()
            Else
                WsConversionDetailReader.Close()
                WsConversionDetailCmd.Dispose()
                Throw New Fennoren.DShopaid.WsConversionDetailNotFoundException(MyBase.Condition)
            End If

        Catch WsConversionDetail_NF_Exception As Fennoren.DShopaid.WsConversionDetailNotFoundException
            Throw WsConversionDetail_NF_Exception
        Catch WsConversionDetail_OF_Exception As Fennoren.DShopaid.WsConversionDetailOverflowException
            Throw WsConversionDetail_OF_Exception
        Catch RetError As Exception
            Throw RetError
        Finally
            ' Closing the reader here frees the connection for the caller's next command on
            ' failure paths.
            If WsConversionDetailReader IsNot Nothing AndAlso WsConversionDetailReader.IsClosed = False Then WsConversionDetailReader.Close()
            If WsConversionDetailCmd IsNot Nothing Then WsConversionDetailCmd.Dispose()
        End Try
    End Sub


End Class
''' <summary>
''' SQL Server variant of the generic WsConversionStageDetail object, with the same one-row load and
''' optional UPDLOCK as the other WsConversion classes.
''' </summary>
<Serializable()> Public Class WsConversionStageDetail
    Inherits Fennoren.DShopaid.GenericWsConversionStageDetail

    ''' <summary>
    ''' Only prepares the object; its members are not read from the database.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads by Condition during construction, optionally under an update lock held by the supplied
    ''' transaction.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'Initializing Action Command and Connection for this Retrieved object

        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch WsConversionStageDetail_NF_Exception As Fennoren.DShopaid.WsConversionStageDetailNotFoundException
            Throw WsConversionStageDetail_NF_Exception
        Catch WsConversionStageDetail_OF_Exception As Fennoren.DShopaid.WsConversionStageDetailOverflowException
            Throw WsConversionStageDetail_OF_Exception
        Catch RetError As Exception
            Throw RetError
        End Try
    End Sub
    ''' <summary>
    ''' Zero rows throws WsConversionStageDetailNotFoundException. More than one row maps the first
    ''' and throws WsConversionStageDetailOverflowException. The incoming Reader is never used.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)


        'Initialize Local Declarations
        Dim SingleCriteria As String
        Dim WsConversionStageDetailCmd As SqlCommand
        Dim WsConversionStageDetailReader As SqlDataReader

        Try
            ' With IsLockRequired False, the plain SELECT takes no lock hint.
            If MyBase.IsLockRequired Then
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            WsConversionStageDetailCmd = New SqlCommand(SingleCriteria, MyBase.Connection)
            WsConversionStageDetailCmd.Transaction = MyBase.Transaction
            WsConversionStageDetailReader = WsConversionStageDetailCmd.ExecuteReader()

            If WsConversionStageDetailReader.HasRows Then
                WsConversionStageDetailReader.Read()
                MyBase.SetFieldValuesToFieldMembers(WsConversionStageDetailReader)

                ' The second Read only tests for existence; its row's values are not mapped.
                If WsConversionStageDetailReader.Read Then
                    WsConversionStageDetailReader.Close()
                    WsConversionStageDetailCmd.Dispose()
                    Throw New Fennoren.DShopaid.WsConversionStageDetailOverflowException(MyBase.Condition)
                End If

                WsConversionStageDetailReader.Close()
                WsConversionStageDetailCmd.Dispose()
            Else
                WsConversionStageDetailReader.Close()
                WsConversionStageDetailCmd.Dispose()
                Throw New Fennoren.DShopaid.WsConversionStageDetailNotFoundException(MyBase.Condition)
            End If

        Catch WsConversionStageDetail_NF_Exception As Fennoren.DShopaid.WsConversionStageDetailNotFoundException
            Throw WsConversionStageDetail_NF_Exception
        Catch WsConversionStageDetail_OF_Exception As Fennoren.DShopaid.WsConversionStageDetailOverflowException
            Throw WsConversionStageDetail_OF_Exception
        Catch RetError As Exception
            Throw RetError
        Finally
            ' Runs on every exit path; when a branch above already closed and disposed, these
            ' checks skip the repeat Close.
            If WsConversionStageDetailReader IsNot Nothing AndAlso WsConversionStageDetailReader.IsClosed = False Then WsConversionStageDetailReader.Close()
            If WsConversionStageDetailCmd IsNot Nothing Then WsConversionStageDetailCmd.Dispose()
        End Try
    End Sub


End Class
''' <summary>
''' SQL Server variant of the generic WsConversionStatus object. It shares the one-row load with
''' optional UPDLOCK used by the other WsConversion classes.
''' </summary>
<Serializable()> Public Class WsConversionStatus
    Inherits Fennoren.DShopaid.GenericWsConversionStatus

    ''' <summary>
    ''' Sets up an unloaded object for SQL Server without running a query.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Runs the status lookup inside New, so a missing or duplicated row is reported as an
    ''' exception from construction.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)

        'Initializing Action Command and Connection for this Retrieved object

        MyBase.ActionCommand = New SqlCommand()
        MyBase.ConnectionType = Fennoren.DBConnectionType.MSSQL

        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch WsConversionStatus_NF_Exception As Fennoren.DShopaid.WsConversionStatusNotFoundException
            Throw WsConversionStatus_NF_Exception
        Catch WsConversionStatus_OF_Exception As Fennoren.DShopaid.WsConversionStatusOverflowException
            Throw WsConversionStatus_OF_Exception
        Catch RetError As Exception
            Throw RetError
        End Try
    End Sub
    ''' <summary>
    ''' Requires Condition to match exactly one row. The members take that row's values, and the
    ''' not-found or overflow exception fires otherwise.
    ''' </summary>
    Protected Overloads Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)


        'Initialize Local Declarations
        Dim SingleCriteria As String
        Dim WsConversionStatusCmd As SqlCommand
        Dim WsConversionStatusReader As SqlDataReader

        Try
            ' Lock choice is fixed at load time; later changes to IsLockRequired do not affect an
            ' object already loaded.
            If MyBase.IsLockRequired Then
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                SingleCriteria = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            WsConversionStatusCmd = New SqlCommand(SingleCriteria, MyBase.Connection)
            WsConversionStatusCmd.Transaction = MyBase.Transaction
            WsConversionStatusReader = WsConversionStatusCmd.ExecuteReader()

            If WsConversionStatusReader.HasRows Then
                WsConversionStatusReader.Read()
                MyBase.SetFieldValuesToFieldMembers(WsConversionStatusReader)

                ' Returning normally therefore guarantees the members came from the only row
                ' matching Condition.
                If WsConversionStatusReader.Read Then
                    WsConversionStatusReader.Close()
                    WsConversionStatusCmd.Dispose()
                    Throw New Fennoren.DShopaid.WsConversionStatusOverflowException(MyBase.Condition)
                End If

                WsConversionStatusReader.Close()
                WsConversionStatusCmd.Dispose()
            Else
                WsConversionStatusReader.Close()
                WsConversionStatusCmd.Dispose()
                Throw New Fennoren.DShopaid.WsConversionStatusNotFoundException(MyBase.Condition)
            End If

        Catch WsConversionStatus_NF_Exception As Fennoren.DShopaid.WsConversionStatusNotFoundException
            Throw WsConversionStatus_NF_Exception
        Catch WsConversionStatus_OF_Exception As Fennoren.DShopaid.WsConversionStatusOverflowException
            Throw WsConversionStatus_OF_Exception
        Catch RetError As Exception
            Throw RetError
        Finally
            ' Final cleanup covers exceptions raised by ExecuteReader or the mapping, after which
            ' the connection can accept new commands.
            If WsConversionStatusReader IsNot Nothing AndAlso WsConversionStatusReader.IsClosed = False Then WsConversionStatusReader.Close()
            If WsConversionStatusCmd IsNot Nothing Then WsConversionStatusCmd.Dispose()
        End Try
    End Sub


End Class
