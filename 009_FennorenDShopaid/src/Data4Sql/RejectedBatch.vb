Imports System.Data.SqlClient
Imports Fennoren.DShopaid.Data4Sql
Imports System.Data
Namespace Data4Sql
''' <summary>
''' Loads one rejected batch row through SQL Server and also reports the highest batch code in use.
''' The condition constructor sets up SqlClient command state and loads the row, and the override
''' demands exactly one match, which GenericRejectedBatch copies into its members. GetLastCode is
''' shared: it reads MAX(GenBatchCode) from the RejectedBatches table under an update lock, using
''' the caller's connection and, if given, transaction.
''' </summary>
<Serializable()> _
Public Class RejectedBatch
    Inherits GenericRejectedBatch

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlClient

    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, _
        Optional ByVal IsLockRequired As Boolean = False)

        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.SqlClient
        Try
            ' Nothing is passed because the override runs its own query and does not use the
            ' Reader argument.
            SetFieldValuesToFieldMembers(Nothing)
        Catch RejectedBatchNotFoundException As RejectedBatchNotFoundException
            Throw RejectedBatchNotFoundException
        Catch RejectedBatchOverflowException As RejectedBatchOverflowException
            Throw RejectedBatchOverflowException
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)

        Try

            Dim sql As String = "SELECT * FROM " + Table + " WHERE " + Condition

            Dim command As SqlCommand = New SqlCommand(sql, Connection)
            ' A connection that is inside a local transaction needs the command to carry that
            ' transaction, or execution fails.
            command.Transaction = Transaction

            Dim Reader1 As SqlDataReader = command.ExecuteReader
            If Reader1.HasRows Then

                Reader1.Read()
                Try
                    MyBase.SetFieldValuesToFieldMembers(Reader1)
                Catch
                    Reader1.Close()
                    command.Dispose()
                    Throw
                End Try


                ' When a second row appears, the condition matched more than one batch and an
                ' overflow exception follows.
                If Reader1.Read() Then

                    Reader1.Close()
                    command.Dispose()
                    Throw New RejectedBatchOverflowException(Condition)

                End If

                Reader1.Close()
                command.Dispose()

            Else

                Reader1.Close()
                command.Dispose()
                Throw New RejectedBatchNotFoundException(Condition)


            End If

        Catch RejectedBatchNotFoundException As RejectedBatchNotFoundException

            Throw RejectedBatchNotFoundException
        Catch RejectedBatchOverflowException As RejectedBatchOverflowException

            Throw RejectedBatchOverflowException
        Catch Exception As Exception
            Throw Exception
        End Try
    End Sub
    Public Shared Function GetLastCode(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim GetLastCodeCommand As SqlCommand
        Dim CodeId As Integer = 0
        Try

            GetLastCodeCommand = New SqlCommand
            GetLastCodeCommand.Connection = Con
            ' The transaction is attached only when one is supplied. Without it, the query runs on
            ' its own outside any transaction.
            If Trans Is Nothing = False Then
                GetLastCodeCommand.Transaction = Trans
            End If
            ' ISNULL turns the NULL from an empty table into 0; for example, codes 3, 7 and 12
            ' return 12. Inside a transaction, UPDLOCK keeps the read rows locked until the
            ' transaction ends, so another session that reads them with the same hint waits.
            GetLastCodeCommand.CommandText = "select isnull(Max(GenBatchCode),0) as LastId from RejectedBatches with (updLock)"
            GetLastCodeCommand.CommandType = CommandType.Text
            GetLastCodeCommand.CommandTimeout = 0
            ' ExecuteScalar returns the single LastId value, which is converted to Integer, so
            ' GenBatchCode values must fit in that range.
            CodeId = CType(GetLastCodeCommand.ExecuteScalar(), Integer)

        Catch Exception As Exception
            Throw Exception
        End Try

        Return CodeId

    End Function
End Class
End Namespace
