Imports System.Data.SqlClient
''' <summary>
''' SQL Server implementation of the generic bill log entity. It adds only the constructors and the
''' single-row load, and leaves the field storage and mapping to the base.
''' </summary>
<Serializable()> _
Public Class BillLog
    Inherits Fennoren.DShopaid.GenericBillLog

#Region "Constructors(Data4Sql.BillLog)"

    ''' <summary>
    ''' Builds a bill log that is not yet tied to any stored row. No query runs here; the SqlCommand
    ''' and the MSSQL connection type are set on the base.
    ''' </summary>
    Public Sub New(ByVal Connection As IDBConnection, Optional ByVal Transaction As IDBTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Constructing with a condition loads the matching log row immediately. The constructor fails
    ''' with NotFound or Overflow when the condition matches zero rows or several rows.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDBConnection, Optional ByVal Transaction As IDBTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override creates its own SqlDataReader from Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch E As BillLogNotFoundException
            Throw E
        Catch E As BillLogOverflowException
            Throw E
        Catch E As Exception
            Throw E
        End Try
    End Sub

#End Region

    ' Override of the GenericWrapper Function.
    ' Used to retrieve the value of the record that corresponds the unique condition passed to the constructors
    ''' <summary>
    ''' The function retreives the value of the record that correspond to the condition passed to the constructors
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Command As SqlCommand = Nothing
        Dim Cmd As String = Nothing
        Dim _Reader As SqlDataReader = Nothing
        Try
            ' For Condition "LogId = 7" on table T, the locked form is "SELECT * FROM T WITH
            ' (UPDLOCK) WHERE LogId = 7", and the plain form drops the hint. The condition text is
            ' used unchanged.
            If Me.IsLockRequired = True Then
                Cmd = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                Cmd = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If

            Command = New SqlClient.SqlCommand(Cmd, CType(MyBase.Connection, SqlConnection))
            ' Enlists the command in the caller's transaction, as SqlClient demands when one is
            ' active on the connection.
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            _Reader = Command.ExecuteReader
            ' Only the first row is mapped, through the base class's reader-based overload.
            If _Reader.HasRows = True Then
                _Reader.Read()
                MyBase.SetFieldValuesToFieldMembers(_Reader)

                ' The second Read is a uniqueness check. Two or more matches raise Overflow after
                ' the first row has already been copied.
                If _Reader.Read = True Then
                    _Reader.Close()
                    Command.Dispose()
                    Throw New BillLogOverflowException(MyBase.Condition)
                End If
                _Reader.Close()
                Command.Dispose()
            Else
                _Reader.Close()
                Command.Dispose()
                Throw New BillLogNotFoundException(MyBase.Condition)
            End If

        Catch E As BillLogNotFoundException
            Throw E
        Catch E As BillLogOverflowException
            Throw E
        Catch E As Exception
            Throw E
        Finally
            ' Runs on every exit. It closes a reader that is still open when an exception happened
            ' mid-way, and disposes the command.
            If _Reader IsNot Nothing AndAlso _Reader.IsClosed = False Then
                _Reader.Close()
            End If
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
        End Try

    End Sub


End Class
