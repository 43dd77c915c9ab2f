Imports System.Data.SqlClient
''' <summary>
''' SQL Server implementation of the generic bill payment entity. It can also fall back to a history
''' table and bulk-delete rows by criteria.
''' </summary>
<Serializable()> _
Public Class BillPayment
    Inherits Fennoren.DShopaid.GenericBillPayment

#Region "Constructors(Data4Sql.BillPayment)"

    ''' <summary>
    ''' Binds a new, empty payment to the connection and optional transaction without querying.
    ''' </summary>
    Public Sub New(ByVal Connection As IDBConnection, Optional ByVal Transaction As IDBTransaction = Nothing)

        MyBase.New(Connection, Transaction)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the single payment matching Condition. When SearchHistory is True and the live table
    ''' has no match, the lookup is repeated once against the history table.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDBConnection, _
    Optional ByVal Transaction As IDBTransaction = Nothing, _
    Optional ByVal IsLockRequired As Boolean = False, _
    Optional ByVal SearchHistory As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        MyBase.ActionCommand = New SqlClient.SqlCommand
        MyBase.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The first attempt queries MyBase.Table as the base class set it.
            SetFieldValuesToFieldMembers(Nothing)

        Catch E As BillPaymentNotFoundException
            Try
                ' Only a NotFound from the first attempt reaches this retry. Without
                ' SearchHistory, that NotFound is rethrown unchanged.
                If SearchHistory = True Then
                    ' If Table is X, the retry queries h_X. Table keeps the prefixed name
                    ' afterwards, so later work through this object that uses Table refers to the
                    ' history table.
                    MyBase.Table = "h_" & MyBase.Table
                    SetFieldValuesToFieldMembers(Nothing)
                Else
                    Throw E
                End If
            Catch Ex As BillPaymentNotFoundException
                ' A miss in both tables surfaces as this NotFound. An Overflow from the retry
                ' leaves the Catch block and propagates to the caller directly.
                Throw Ex
            End Try

        Catch E As BillPaymentException
            ' Any other payment exception from the first attempt, including an Overflow, and any
            ' other error is rethrown.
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
            ' With IsLockRequired and Condition "PayId = 3", the query reads "SELECT * FROM T WITH
            ' (UPDLOCK) WHERE PayId = 3". These locks persist past the statement only inside a
            ' supplied transaction.
            If Me.IsLockRequired = True Then
                Cmd = "SELECT * FROM " + MyBase.Table + " WITH (UPDLOCK) WHERE " + MyBase.Condition
            Else
                Cmd = "SELECT * FROM " + MyBase.Table + " WHERE " + MyBase.Condition
            End If

            Command = New SqlClient.SqlCommand(Cmd, CType(MyBase.Connection, SqlConnection))
            Command.Transaction = CType(MyBase.Transaction, SqlTransaction)
            _Reader = Command.ExecuteReader
            ' With no rows the lookup throws NotFound, which is the case the constructor's history
            ' retry reacts to.
            If _Reader.HasRows = True Then
                _Reader.Read()
                MyBase.SetFieldValuesToFieldMembers(_Reader)

                ' Matching more than one row is rejected with Overflow, even though the first
                ' row's values are already loaded.
                If _Reader.Read = True Then
                    _Reader.Close()
                    Command.Dispose()
                    Throw New BillPaymentOverflowException(MyBase.Condition)
                End If
                _Reader.Close()
                Command.Dispose()
            Else
                _Reader.Close()
                Command.Dispose()
                Throw New BillPaymentNotFoundException(MyBase.Condition)
            End If

        Catch E As BillPaymentNotFoundException
            Throw E
        Catch E As BillPaymentOverflowException
            Throw E
        Catch E As Exception
            Throw E
        Finally
            ' Ensures the reader and command are released when an exception interrupts the normal
            ' path.
            If _Reader IsNot Nothing AndAlso _Reader.IsClosed = False Then
                _Reader.Close()
            End If
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row of BillPayments that satisfies Criteria on the given connection and
    ''' transaction. A match of zero rows is not treated as an error.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IdbConnection, ByVal TempTrans As IdbTransaction, ByVal Criteria As String)
        Dim Cmd As System.Data.SqlClient.SqlCommand = Nothing
        Try
            Cmd = New System.Data.SqlClient.SqlCommand
            With Cmd
                ' The connection is converted implicitly, so at runtime Tempcon must be a
                ' SqlConnection.
                .Connection = Tempcon
                .Transaction = TempTrans
                ' The table name is fixed here rather than taken from Table, so history tables are
                ' not touched. Criteria is appended verbatim. An empty Criteria leaves the
                ' statement ending in "where", which SQL Server rejects.
                .CommandText = "Delete From BillPayments where " & Criteria
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the delete run without a time limit.
                .CommandTimeout = 0
            End With
            Cmd.ExecuteNonQuery()
        Catch E As Exception
            Throw E
        Finally
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try

    End Sub

End Class
