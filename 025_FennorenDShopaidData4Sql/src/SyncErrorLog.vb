''' <summary>
''' Loads one SyncErrorLog row into the inherited field members, selected by a caller-supplied WHERE
''' condition. The conditional constructor runs the read straight after the base constructor stores
''' the condition, connection and transaction. No match raises the not-found exception and more than
''' one match raises the overflow exception. The query never adds update locks, whatever
''' IsLockRequired is.
''' </summary>
<Serializable()>
Public Class SyncErrorLog
    Inherits GenericSyncErrorLog

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' The override reads through its own command and reader, so no reader is passed in.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As SyncErrorLogNotFoundException
            Throw ex
        Catch ex As SyncErrorLogOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim cmd As SqlClient.SqlCommand
        Dim strSQL As String
        Dim SR As SqlClient.SqlDataReader
        Try
            ' Condition is appended as written and must already be valid T-SQL for this table.
            strSQL = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            cmd = New SqlClient.SqlCommand(strSQL, Connection)
            cmd.Transaction = Transaction
            SR = cmd.ExecuteReader
            If SR.HasRows Then
                SR.Read()
                MyBase.SetFieldValuesToFieldMembers(SR)
                ' After the first row is mapped, a further row means the condition was ambiguous,
                ' and the overflow exception is raised with the fields already filled.
                If SR.Read() Then
                    SR.Close()
                    cmd.Dispose()
                    Throw New SyncErrorLogOverflowException(Condition)
                Else
                    SR.Close()
                    cmd.Dispose()
                End If
            Else
                SR.Close()
                cmd.Dispose()
                Throw New SyncErrorLogNotFoundException(Condition)
            End If
        Catch ex As SyncErrorLogNotFoundException
            Throw ex
        Catch ex As SyncErrorLogOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Guarantees the reader is closed and the command disposed on paths where an exception
            ' skipped the closes above.
            If SR IsNot Nothing AndAlso Not SR.IsClosed Then
                SR.Close()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub
End Class
