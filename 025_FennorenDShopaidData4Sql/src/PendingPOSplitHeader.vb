Option Strict On
Imports System.Data.SqlClient
''' <summary>
''' Loads one row of a table into the inherited header fields over SQL Server; the generic base
''' class holds the table name, condition and lock flag. The condition constructor attaches a
''' SqlCommand and the MSSQL type, then runs the overridden load. That load issues the SELECT,
''' optionally with UPDLOCK, and rejects results with no rows or more than one. The shared DeleteAll
''' clears PendingPOSplitHeader on the caller's connection and transaction, either fully by
''' truncation or only the rows matching a criteria string.
''' </summary>
<Serializable()> _
Public Class PendingPoSplitHeader
    Inherits GenericPendingPoSplitHeader
    ''' <summary>
    ''' Builds an unloaded instance without querying.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads immediately, so a Condition that matches no row or several rows makes construction
    ''' throw.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override obtains its own reader.
            Me.SetFieldValuesToFieldMembers(Nothing)
        Catch ex As PendingPoSplitHeaderNotFoundException
            Throw ex
        Catch ex As PendingPoSplitHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Command As SqlCommand
        Dim SQLString As String
        Dim Reader1 As SqlDataReader
        Try
            'construct the query using the condition built up by the constructor 
            If Me.IsLockRequired = True Then
                SQLString = "SELECT * FROM " & Me.Table & " WITH (UPDLOCK) WHERE " & Me.Condition
            Else
                SQLString = "SELECT * FROM " & Me.Table & " WHERE " & Me.Condition
            End If
            Command = New SqlCommand(SQLString, CType(Me.Connection, SqlConnection))

            ' If the connection has a transaction open, it must be the one passed here or
            ' SqlCommand refuses to execute.
            Command.Transaction = CType(Me.Transaction, SqlTransaction)
            Reader1 = Command.ExecuteReader
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' Exactly one row is expected; a second row triggers the overflow exception,
                ' although the base has already filled the fields from the first.
                If Reader1.Read() Then
                    Reader1.Close()
                    Command.Dispose()
                    Throw (New PendingPoSplitHeaderOverflowException(Me.Condition))
                Else
                    Reader1.Close()
                    Command.Dispose()
                End If
            Else
                Reader1.Close()
                Command.Dispose()
                Throw (New PendingPoSplitHeaderNotFoundException(Me.Condition))
            End If
        Catch ex As PendingPoSplitHeaderNotFoundException
            Throw ex
        Catch ex As PendingPoSplitHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            If Reader1 IsNot Nothing AndAlso Reader1.IsClosed = False Then
                Reader1.Close()
            End If
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Acts directly on the table through the supplied connection, with no instance, and returns
    ''' the result of ExecuteNonQuery.
    ''' </summary>
    Public Shared Function DeleteAll(ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        ' Deletes all records from the table referred, matching the given condition
        DeleteAll = 0
        Dim cmd As SqlClient.SqlCommand
        Try
            cmd = New SqlClient.SqlCommand
            cmd.Connection = CType(TempCon, SqlClient.SqlConnection)
            cmd.Transaction = CType(TempTrans, SqlClient.SqlTransaction)
            ' Zero disables the command timeout, so large deletes are not cut off.
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            ' Only Nothing leads to truncation; an empty string takes the delete path. TRUNCATE
            ' TABLE makes ExecuteNonQuery return -1, so a deleted-row count is returned only when
            ' Criteria is supplied.
            If Criteria Is Nothing Then
                cmd.CommandText = "Truncate Table PendingPOSplitHeader"
            Else
                ' Criteria is used unchanged as the WHERE clause.
                cmd.CommandText = "delete from PendingPOSplitHeader where " & Criteria
            End If
            DeleteAll = cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            ' cmd is Nothing here only if constructing the SqlCommand failed.
            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If
        End Try
    End Function
End Class
