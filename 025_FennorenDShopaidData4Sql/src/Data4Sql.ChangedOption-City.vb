' Provides SQL Server data access for seven record types, each a subclass of a generic base that
' stores the condition, connection, transaction and lock flag. In every class, both constructors
' install a SqlCommand as ActionCommand and mark the connection type as MSSQL. The constructor
' that takes a condition also loads the record at once. It builds SELECT * from the base Table
' with the caller's Condition, runs it on the base connection and transaction, and lets the base
' class copy the first row into its fields. A type-specific exception is raised if no row or more
' than one row matches. ChequeBookMaster adds two shared helpers that return the first column of
' the first row of a query.
Imports Fennoren

''' <summary>
''' SQL Server binding for cheque book records; its two shared helpers use only the connection and
''' transaction passed to them, not instance state.
''' </summary>
<Serializable()> Public Class ChequeBookMaster
    Inherits GenericChequeBookMaster

    ''' <summary>
    ''' Builds an instance without querying, so the fields keep whatever defaults the base class
    ''' gives them.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
        MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
    End Sub

    ''' <summary>
    ''' Loads during construction, so the connection must already be open and the transaction, if
    ''' any, must belong to it; failure to find exactly one row aborts construction.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
        MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
        Try
            ' The argument is Nothing because the override ignores it and opens its own reader
            ' from Table and Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ChequeBookMasterNotFoundException
            ' Rethrown so the caller receives the not-found or overflow exception instead of a
            ' partly populated object.
            Throw ex
        Catch ex As ChequeBookMasterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the base loader: it queries by Condition itself and passes the reader, positioned
    ''' on the single matching row, to the base implementation that maps columns to fields.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim DataReader As SqlClient.SqlDataReader
        Try
            Dim CommandString As String

            ' UPDLOCK holds an update lock on the matched rows until the enclosing transaction
            ' ends; without a transaction the lock lasts only for this statement.
            If MyBase.IsLockRequired Then
                ' Condition is appended verbatim after WHERE, so it must be a complete SQL
                ' predicate; for example "ChequeBookId = 7" gives "SELECT * FROM <Table> WITH
                ' (UPDLOCK) WHERE ChequeBookId = 7".
                CommandString = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                CommandString = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            ' The casts require the base connection and transaction to be SqlConnection and
            ' SqlTransaction at runtime; a Nothing transaction stays Nothing and the command runs
            ' outside any transaction.
            Command = New SqlClient.SqlCommand(CommandString, CType(MyBase.Connection, SqlClient.SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            DataReader = Command.ExecuteReader()

            ' HasRows separates the not-found case before any row is consumed.
            If DataReader.HasRows Then
                DataReader.Read()
                ' The base class reads the current row, so the first Read must come before it;
                ' fields are filled before the duplicate check.
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' A second successful Read means the condition matched two or more rows, which is
                ' treated as an overflow rather than silently taking the first.
                If DataReader.Read() Then
                    DataReader.Close()
                    Command.Dispose()
                    Throw New ChequeBookMasterOverflowException(MyBase.Condition)
                Else
                    DataReader.Close()
                    Command.Dispose()
                End If
            Else
                DataReader.Close()
                Command.Dispose()
                ' The exception carries the Condition text so the caller can tell which lookup
                ' failed.
                Throw New ChequeBookMasterNotFoundException(MyBase.Condition)
            End If

        Catch ex As ChequeBookMasterNotFoundException
            Throw ex
        Catch ex As ChequeBookMasterOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Covers failures before the explicit closes, such as ExecuteReader or the base
            ' mapping throwing; the IsClosed test prevents a second Close on the normal paths.
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Returns the highest ChequeBookId in the table, or 0 when the table is empty or the maximum
    ''' is NULL.
    ''' </summary>
    Public Shared Function GetLastChequeBookId(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Try
            Dim insertcmd As New SqlClient.SqlCommand()
            With insertcmd
                .Connection = TempCon
                .Transaction = TempTrans
                ' MAX over an empty table still returns one row holding NULL, which the DBNull
                ' check below turns into 0.
                .CommandText = "Select Max(ChequeBookId)from ChequeBookMaster"
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 makes the command wait without a time limit.
                .CommandTimeout = 0
            End With
            Dim DataReader As SqlClient.SqlDataReader = insertcmd.ExecuteReader()
            ' val is an Integer that is widened to Long on return, so the value read must fit in
            ' Integer range for the assignment below to succeed.
            Dim val As Integer
            If DataReader.Read() Then
                If Not IsDBNull(DataReader(0)) Then
                    val = DataReader(0)
                End If
            End If
            ' The reader is closed before returning so the same connection can run its next
            ' command.
            DataReader.Close()
            Return val
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs the given SQL text and returns the first column of the first row as a String, or
    ''' Nothing when there is no row or the value is NULL.
    ''' </summary>
    Public Shared Function GetResult(ByVal Criteria As String, ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As String
        Try
            Dim insertcmd As New SqlClient.SqlCommand()
            With insertcmd
                .Connection = TempCon
                .Transaction = TempTrans
                ' Criteria is executed exactly as passed; any further rows or columns in its
                ' result are ignored.
                .CommandText = Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim DataReader As SqlClient.SqlDataReader = insertcmd.ExecuteReader()
            Dim val As String
            If DataReader.Read() Then
                If Not IsDBNull(DataReader(0)) Then
                    ' The value is converted implicitly to String, so a count of 5 comes back as
                    ' "5".
                    val = DataReader(0)
                End If

            End If
            DataReader.Close()
            Return val
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class


''' <summary>
''' SQL Server binding for cheque writing records, with the same single-row loading rules as
''' ChequeBookMaster.
''' </summary>
<Serializable()> Public Class ChequeWriting
    Inherits GenericChequeWriting

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
        MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
    End Sub

    ''' <summary>
    ''' Loads the record matching Condition during construction; ChequeWriting not-found or overflow
    ''' exceptions abort the constructor.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
        MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
        Try
            ' Nothing is passed because the override builds its own reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ChequeWritingNotFoundException
            Throw ex
        Catch ex As ChequeWritingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Queries Table by Condition, optionally with UPDLOCK, and requires exactly one matching row
    ''' before the base class maps its columns.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim DataReader As SqlClient.SqlDataReader
        Try
            Dim CommandString As String

            If MyBase.IsLockRequired Then
                CommandString = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                CommandString = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Command = New SqlClient.SqlCommand(CommandString, CType(MyBase.Connection, SqlClient.SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            DataReader = Command.ExecuteReader()

            If DataReader.HasRows Then
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' True here means more than one row matched, which raises
                ' ChequeWritingOverflowException after the fields already hold the first row.
                If DataReader.Read() Then
                    DataReader.Close()
                    Command.Dispose()
                    Throw New ChequeWritingOverflowException(MyBase.Condition)
                Else
                    DataReader.Close()
                    Command.Dispose()
                End If
            Else
                DataReader.Close()
                Command.Dispose()
                ' Zero rows matched, so the lookup fails with the Condition text.
                Throw New ChequeWritingNotFoundException(MyBase.Condition)
            End If

        Catch ex As ChequeWritingNotFoundException
            Throw ex
        Catch ex As ChequeWritingOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Releases the reader and command if an error occurred before the explicit cleanup
            ' above.
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try

    End Sub

End Class


''' <summary>
''' SQL Server binding for cheque print templates, loading a single row by condition like the other
''' classes.
''' </summary>
<Serializable()> Public Class ChequePrintTemplate
    Inherits GenericChequePrintTemplate

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
        MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
    End Sub

    ''' <summary>
    ''' Loading happens here; the connection must be open, and an UPDLOCK read inside a transaction
    ''' keeps the row locked until that transaction ends.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
        MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ChequePrintTemplateNotFoundException
            Throw ex
        Catch ex As ChequePrintTemplateOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads exactly one template row by Condition and hands it to the base mapping; zero rows or
    ''' extra rows raise the template exceptions.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim DataReader As SqlClient.SqlDataReader
        Try
            Dim CommandString As String

            If MyBase.IsLockRequired Then
                CommandString = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                CommandString = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Command = New SqlClient.SqlCommand(CommandString, CType(MyBase.Connection, SqlClient.SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            DataReader = Command.ExecuteReader()

            If DataReader.HasRows Then
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' Detects a second matching row after the first has already been mapped.
                If DataReader.Read() Then
                    DataReader.Close()
                    Command.Dispose()
                    Throw New ChequePrintTemplateOverflowException(MyBase.Condition)
                Else
                    DataReader.Close()
                    Command.Dispose()
                End If
            Else
                DataReader.Close()
                Command.Dispose()
                ' No template row matched the Condition.
                Throw New ChequePrintTemplateNotFoundException(MyBase.Condition)
            End If

        Catch ex As ChequePrintTemplateNotFoundException
            Throw ex
        Catch ex As ChequePrintTemplateOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try

    End Sub

End Class


''' <summary>
''' SQL Server binding for changed option detail records, using the same one-row lookup pattern.
''' </summary>
<Serializable()> Public Class ChangedOptionDetail
    Inherits GenericChangedOptionDetail

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
        MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
    End Sub

    ''' <summary>
    ''' Loads the matching record at construction; the caller must pass a Condition that selects
    ''' exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
        MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ChangedOptionDetailNotFoundException
            Throw ex
        Catch ex As ChangedOptionDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Builds SELECT * with Condition appended verbatim, reads the single row through the base
    ''' class, and rejects empty or multi-row results.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Command As SqlClient.SqlCommand
        Dim DataReader As SqlClient.SqlDataReader
        Try
            Dim CommandString As String

            If MyBase.IsLockRequired Then
                ' Without the lock flag the read takes no UPDLOCK hint.
                CommandString = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
            Else
                CommandString = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
            End If

            Command = New SqlClient.SqlCommand(CommandString, CType(MyBase.Connection, SqlClient.SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
            DataReader = Command.ExecuteReader()

            If DataReader.HasRows Then
                DataReader.Read()
                MyBase.SetFieldValuesToFieldMembers(DataReader)
                ' Two or more matches raise ChangedOptionDetailOverflowException.
                If DataReader.Read() Then
                    DataReader.Close()
                    Command.Dispose()
                    Throw New ChangedOptionDetailOverflowException(MyBase.Condition)
                Else
                    DataReader.Close()
                    Command.Dispose()
                End If
            Else
                DataReader.Close()
                Command.Dispose()
                Throw New ChangedOptionDetailNotFoundException(MyBase.Condition)
            End If

        Catch ex As ChangedOptionDetailNotFoundException
            Throw ex
        Catch ex As ChangedOptionDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
            If Command IsNot Nothing Then Command.Dispose()
        End Try

    End Sub

End Class


''' <summary>
''' SQL Server binding for city records, following the same construction and loading rules as the
''' other classes.
''' </summary>
<Serializable()> Public Class City
  Inherits Genericcity

  Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)
    MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
    MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
  End Sub

  ''' <summary>
  ''' Loads the city matching Condition; a missing or duplicated match surfaces as
  ''' CityNotFoundException or CityOverflowException.
  ''' </summary>
  Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
    MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
    Try
      SetFieldValuesToFieldMembers(Nothing)
    Catch ex As CityNotFoundException
      Throw ex
    Catch ex As CityOverflowException
      Throw ex
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Runs the Condition query on the base connection and transaction and maps only the first row,
  ''' after checking that it is the only one.
  ''' </summary>
  Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Dim Command As SqlClient.SqlCommand
    Dim DataReader As SqlClient.SqlDataReader
    Try
      Dim CommandString As String

      If MyBase.IsLockRequired Then
        CommandString = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
      Else
        CommandString = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
      End If

      Command = New SqlClient.SqlCommand(CommandString, CType(MyBase.Connection, SqlClient.SqlConnection))
      Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
      DataReader = Command.ExecuteReader()

      If DataReader.HasRows Then
        DataReader.Read()
        MyBase.SetFieldValuesToFieldMembers(DataReader)
        ' Overflow check: for example, a Condition matching two cities raises
        ' CityOverflowException.
        If DataReader.Read() Then
          DataReader.Close()
          Command.Dispose()
          Throw New CityOverflowException(MyBase.Condition)
        Else
          DataReader.Close()
          Command.Dispose()
        End If
      Else
        DataReader.Close()
        Command.Dispose()
        ' Reached when the query returned no rows.
        Throw New CityNotFoundException(MyBase.Condition)
      End If

    Catch ex As CityNotFoundException
      Throw ex
    Catch ex As CityOverflowException
      Throw ex
    Catch ex As Exception
      Throw ex
    Finally
      If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
      If Command IsNot Nothing Then Command.Dispose()
    End Try

  End Sub

End Class


''' <summary>
''' SQL Server binding for chat information records, with the same single-row lookup.
''' </summary>
<Serializable()> Public Class ChatInformation
  Inherits GenericChatInformation

  Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)
    MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
    MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
  End Sub

  ''' <summary>
  ''' Loads the record at construction and propagates the type-specific not-found and overflow
  ''' exceptions.
  ''' </summary>
  Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
    MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
    Try
      SetFieldValuesToFieldMembers(Nothing)
    Catch ex As ChatInformationNotFoundException
      Throw ex
    Catch ex As ChatInformationOverflowException
      Throw ex
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Selects by Condition, optionally under UPDLOCK, and requires exactly one row for the base
  ''' mapping.
  ''' </summary>
  Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Dim Command As SqlClient.SqlCommand
    Dim DataReader As SqlClient.SqlDataReader
    Try
      Dim CommandString As String

      If MyBase.IsLockRequired Then
        CommandString = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
      Else
        CommandString = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
      End If

      Command = New SqlClient.SqlCommand(CommandString, CType(MyBase.Connection, SqlClient.SqlConnection))
      Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
      DataReader = Command.ExecuteReader()

      If DataReader.HasRows Then
        DataReader.Read()
        MyBase.SetFieldValuesToFieldMembers(DataReader)
        ' Any additional row makes the lookup ambiguous and raises
        ' ChatInformationOverflowException.
        If DataReader.Read() Then
          DataReader.Close()
          Command.Dispose()
          Throw New ChatInformationOverflowException(MyBase.Condition)
        Else
          DataReader.Close()
          Command.Dispose()
        End If
      Else
        DataReader.Close()
        Command.Dispose()
        ' No chat information row matched the Condition.
        Throw New ChatInformationNotFoundException(MyBase.Condition)
      End If

    Catch ex As ChatInformationNotFoundException
      Throw ex
    Catch ex As ChatInformationOverflowException
      Throw ex
    Catch ex As Exception
      Throw ex
    Finally
      If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
      If Command IsNot Nothing Then Command.Dispose()
    End Try

  End Sub

End Class


''' <summary>
''' SQL Server binding for loyalty detail records, loading a single row by condition like the other
''' classes.
''' </summary>
<Serializable()> Public Class CILoyaltyDetail
  Inherits GenericCILoyaltyDetail

  ''' <summary>
  ''' Creates an instance without reading from the database.
  ''' </summary>
  Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)

    MyBase.New(Connection, Transaction)
    MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
    MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
  End Sub

  ''' <summary>
  ''' With IsLockRequired and an open Transaction, the row stays update-locked until that
  ''' transaction ends.
  ''' </summary>
  Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

    MyBase.New(Condition, Connection, Transaction, IsLockRequired)
    MyBase.ActionCommand = New SqlClient.SqlCommand()       'ActionCommand should be defined in the ctor
    MyBase.ConnectionType = DBConnectionType.MSSQL  'ConnectionType should be routed by sub classes
    Try
      SetFieldValuesToFieldMembers(Nothing)
    Catch ex As CILoyaltyDetailNotFoundException
      Throw ex
    Catch ex As CILoyaltyDetailOverflowException
      Throw ex
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Queries by Condition, maps the only matching row through the base class, and raises the
  ''' loyalty detail exceptions when there is no match or more than one.
  ''' </summary>
  Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
    Dim Command As SqlClient.SqlCommand
    Dim DataReader As SqlClient.SqlDataReader
    Try
      Dim CommandString As String

      If MyBase.IsLockRequired Then
        ' The UPDLOCK hint is applied only when the constructor received IsLockRequired as True.
        CommandString = "SELECT * FROM " & MyBase.Table & " WITH (UPDLOCK) WHERE " & MyBase.Condition
      Else
        CommandString = "SELECT * FROM " & MyBase.Table & " WHERE " & MyBase.Condition
      End If


      Command = New SqlClient.SqlCommand(CommandString, CType(MyBase.Connection, SqlClient.SqlConnection))
      Command.Transaction = CType(MyBase.Transaction, SqlClient.SqlTransaction)
      DataReader = Command.ExecuteReader()

      If DataReader.HasRows Then
        DataReader.Read()
        MyBase.SetFieldValuesToFieldMembers(DataReader)
        ' A second row means the Condition was not unique.
        If DataReader.Read() Then
          DataReader.Close()
          Command.Dispose()
          Throw New CILoyaltyDetailOverflowException(MyBase.Condition)
        Else
          DataReader.Close()
          Command.Dispose()
        End If
      Else
        DataReader.Close()
        Command.Dispose()
        ' Zero matching rows fail the lookup with the Condition text.
        Throw New CILoyaltyDetailNotFoundException(MyBase.Condition)
      End If

    Catch ex As CILoyaltyDetailNotFoundException
      Throw ex
    Catch ex As CILoyaltyDetailOverflowException
      Throw ex
    Catch ex As Exception
      Throw ex
    Finally
      ' Final cleanup for any path that left the reader open or the command undisposed.
      If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
      If Command IsNot Nothing Then Command.Dispose()
    End Try

  End Sub

End Class
