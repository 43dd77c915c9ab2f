Imports System
Imports System.Data
Imports System.Data.SqlClient

Namespace Data4Sql
    ''' <summary>
    ''' SQL Server form of GenericPendingPoSplitDetail. It adds SqlClient commands, a strict
    ''' single-row load and a shared bulk delete for the PendingPOSplitDetail table.
    ''' </summary>
    <Serializable()> _
    Public Class PendingPoSplitDetail
        Inherits GenericPendingPoSplitDetail

        ''' <summary>
        ''' Creates an unloaded instance tied to the connection and optional transaction.
        ''' </summary>
        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SQLServerConnection
        End Sub

        ''' <summary>
        ''' Runs the load straight away. Zero matches raise PendingPoSplitDetailNotFoundException
        ''' and several matches raise PendingPoSplitDetailOverflowException.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlCommand
            ConnectionType = DBConnectionType.SQLServerConnection
            Try
                SetFieldValuesToFieldMembers(Nothing)
            Catch FNFEx As PendingPoSplitDetailNotFoundException
                Throw FNFEx
            Catch FOEx As PendingPoSplitDetailOverflowException
                Throw (FOEx)
            Catch sysEx As Exception
                Throw (sysEx)
            End Try
        End Sub

        ''' <summary>
        ''' Builds "SELECT * FROM" plus Table plus "WHERE" plus Condition, reads at most two rows,
        ''' and maps the first one through the base class.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim SQLStatement As String = "SELECT * FROM " _
                                & Table & " WHERE " & Condition
                Dim SelectCommand As New SqlCommand(SQLStatement, CType(Connection, SqlConnection))
                ' With a transaction open on the connection, the command must carry it, and a
                ' Nothing transaction stays Nothing after the cast.
                SelectCommand.Transaction = CType(Transaction, SqlTransaction)
                Dim Reader1 As SqlDataReader
                Reader1 = SelectCommand.ExecuteReader()

                If Reader1.HasRows Then
                    ' Positions the reader on the first row, which HasRows alone does not do.
                    Reader1.Read()
                    Try
                        MyBase.SetFieldValuesToFieldMembers(Reader1)
                    Catch
                        ' On a mapping failure, the reader and command are released before the
                        ' exception propagates.
                        Reader1.Close()
                        SelectCommand.Dispose()
                        Throw
                    End Try
                    ' Example: if two rows match, the first is mapped, this Read returns True, and
                    ' the overflow exception is thrown with Condition attached.
                    If Reader1.Read Then
                        Reader1.Close()
                        SelectCommand.Dispose()
                        Throw (New PendingPoSplitDetailOverflowException(Condition))
                    Else
                        Reader1.Close()
                        SelectCommand.Dispose()
                        Exit Sub
                    End If
                Else
                    ' No rows: the reader is released first so the connection can run other
                    ' commands, then not-found is raised.
                    Reader1.Close()
                    SelectCommand.Dispose()
                    Throw (New PendingPoSplitDetailNotFoundException(Condition))
                End If
            Catch FNFEx As PendingPoSplitDetailNotFoundException
                Throw (FNFEx)
            Catch FOEx As PendingPoSplitDetailOverflowException
                Throw (FOEx)
            Catch sysEx As Exception
                Throw (sysEx)
            End Try
        End Sub
        'To delete all records or specifed records(Criteria)
        Public Shared Function DeleteAll(ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
            ' With Criteria left as Nothing the table is truncated; otherwise a DELETE uses
            ' Criteria verbatim as its WHERE clause. Truncation rolls back if the surrounding
            ' transaction is rolled back.
            Dim ActionCommand As SqlCommand
            Try
                ActionCommand = New SqlCommand
                ActionCommand.Connection = CType(TempCon, SqlConnection)
                ActionCommand.Transaction = CType(TempTrans, SqlTransaction)
                ' Zero disables the client-side timeout for this command.
                ActionCommand.CommandTimeout = 0
                ActionCommand.CommandType = CommandType.Text
                If Criteria Is Nothing Then
                    ' TRUNCATE returns -1 from ExecuteNonQuery, not a row count.
                    ActionCommand.CommandText = "Truncate Table PendingPOSplitDetail"
                Else
                    ActionCommand.CommandText = "delete from PendingPOSplitDetail where " & Criteria
                End If
                ' For the DELETE branch this is the number of rows removed, which is 0 when
                ' nothing matched.
                DeleteAll = ActionCommand.ExecuteNonQuery()
            Catch sysEx As Exception
                Throw (sysEx)
            Finally
                ' Disposes the command whether execution succeeded or threw.
                If ActionCommand Is Nothing = False Then
                    ActionCommand.Dispose()
                End If
            End Try
        End Function

    End Class
End Namespace
