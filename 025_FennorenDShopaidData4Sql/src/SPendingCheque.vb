Imports System.Data.SqlClient
Imports Fennoren.Fennoren
''' <summary>
''' SQL Server implementation for a pending cheque record. The generic base maps the fields, and
''' this class provides the SqlClient command, the single-row load and a shared delete.
''' </summary>
<Serializable()> Public Class SPendingCheque
    Inherits GenericSPendingCheque
    ''' <summary>
    ''' Creates an instance tied to the connection and optional transaction; no row is read.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Requires exactly one row matching Condition, a raw SQL predicate. Because an omitted
    ''' IsLockRequired is Nothing, meaning False, the read is done without an update lock.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = Nothing)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Its argument goes unused; the override issues its own SELECT, and the not-found and
            ' overflow exceptions surface to the caller.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As Fennoren.DShopaid.SPendingChequeNotFoundException
            Throw ex1
        Catch ex2 As Fennoren.DShopaid.SPendingChequeOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim TempCommand As SqlCommand
        Dim SQLString As String
        Dim TempReader As SqlClient.SqlDataReader
        Try
            ' UPDLOCK makes SQL Server hold update locks on the selected rows until the
            ' transaction ends, guarding a read that is followed by an update.
            If Me.IsLockRequired Then
                SQLString = "SELECT * FROM " & Table & " " & "WITH (UPDLOCK) WHERE " & Condition
            Else
                SQLString = "SELECT * FROM " & Table & " " & "WHERE " & Condition
            End If
            TempCommand = New SqlClient.SqlCommand(SQLString, Connection)
            ' Without this, SqlClient throws when the connection has an open local transaction.
            TempCommand.Transaction = Transaction
            TempReader = TempCommand.ExecuteReader()
            ' Zero rows results in NotFound. Exactly one row is mapped and returned. With more
            ' rows, the fields are mapped from the first row and then Overflow is thrown.
            If TempReader.HasRows Then
                TempReader.Read()
                MyBase.SetFieldValuesToFieldMembers(TempReader)

                If TempReader.Read() Then
                    TempReader.Close()
                    TempCommand.Dispose()
                    Throw New SPendingChequeOverflowException(Condition)
                End If
                TempReader.Close()
                TempCommand.Dispose()
                Return
            Else
                TempReader.Close()
                TempCommand.Dispose()
                Throw New SPendingChequeNotFoundException(Condition)
            End If
        Catch ex1 As SPendingChequeNotFoundException
            Throw ex1
        Catch ex2 As SPendingChequeOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        Finally
            ' Cleanup for failures raised before the explicit Close and Dispose in the Try block.
            If TempReader IsNot Nothing AndAlso Not TempReader.IsClosed Then
                TempReader.Close()
            End If
            If TempCommand IsNot Nothing Then
                TempCommand.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes from SPendingCheques, a fixed plural table name that is independent of Table.
    ''' Nothing as Criteria empties the table. Otherwise the command becomes "Delete From
    ''' SPendingCheques  where " followed by the criteria text.
    ''' </summary>
    Public Overloads Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, Optional ByVal Criteria As String = Nothing)
        Dim CommandString As String
        Dim mySQLCmd As SqlClient.SqlCommand

        Try

            CommandString = "Delete From SPendingCheques "
            If Criteria IsNot Nothing Then
                CommandString += " where " & Criteria
            End If

            mySQLCmd = New SqlClient.SqlCommand
            With mySQLCmd
                .Connection = Tempcon
                ' TempTrans is assigned even when Nothing, so it must agree with any transaction
                ' open on Tempcon.
                .Transaction = TempTrans
                .CommandText = CommandString
                .CommandType = CommandType.Text
                .CommandTimeout = 0 ' No Timeout Value
            End With

            mySQLCmd.ExecuteNonQuery()
            mySQLCmd.Dispose()
        Catch ex3 As Exception
            Throw ex3
        End Try

    End Sub

End Class
