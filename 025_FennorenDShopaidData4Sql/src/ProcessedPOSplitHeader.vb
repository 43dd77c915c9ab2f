Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports Fennoren.Win.Shopaid

''' <summary>
''' Binds the generic processed PO split header entity to SQL Server: each constructor installs a
''' SqlCommand as the ActionCommand and sets the connection type to MSSQL, while the shared methods
''' work on the ProcessedPOSplitHeader table directly.
''' </summary>
<System.Serializable()> Public Class ProcessedPOSplitHeader : Inherits GenericProcessedPOSplitHeader
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            ' Loads the single row matching Condition at construction; Nothing is passed because
            ' the override below runs its own query instead of reading a supplied reader.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ProcessedPOSplitHeaderNotFoundException
            Throw ex
        Catch ex As ProcessedPOSplitHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Selects the rows matching Condition and requires exactly one match. The reader, moved onto
    ''' the first row, goes to the base version, which copies the columns into the fields. No rows
    ''' raise the not-found exception. A second row raises the overflow exception, but only after
    ''' the first row's values were already copied.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Command As SqlCommand, Query As String
        Dim SQLReader As SqlDataReader
        Try
            ' UPDLOCK makes SQL Server hold update locks on the rows read until the enclosing
            ' transaction ends, which keeps other sessions from updating them in the meantime.
            If IsLockRequired Then
                Query = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            Command = New SqlCommand(Query, Connection)
            Command.Transaction = Transaction
            SQLReader = Command.ExecuteReader
            If SQLReader.HasRows Then
                SQLReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SQLReader)
                If SQLReader.Read = True Then
                    SQLReader.Close()
                    Command.Dispose()
                    Throw New ProcessedPOSplitHeaderOverflowException(Condition)
                Else
                    SQLReader.Close()
                    Command.Dispose()
                End If
            Else
                SQLReader.Close()
                Command.Dispose()
                Throw New ProcessedPOSplitHeaderNotFoundException(Condition)
            End If
        Catch ex As ProcessedPOSplitHeaderNotFoundException
            Throw ex
        Catch ex As ProcessedPOSplitHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Covers exceptions thrown by ExecuteReader or by the base copy; on normal paths both
            ' objects were already closed above.
            If SQLReader IsNot Nothing AndAlso SQLReader.IsClosed = False Then
                SQLReader.Close()
            End If
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
        End Try
    End Sub
    Public Shared Function DeleteAll(ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim Command As SqlCommand
        Try
            Command = New SqlCommand
            Command.Connection = TempCon
            Command.Transaction = TempTrans
            ' Zero removes the client-side time limit, so a long delete or truncate is never cut
            ' off.
            Command.CommandTimeout = 0
            Command.CommandType = CommandType.Text
            ' A Nothing Criteria empties the whole table with TRUNCATE TABLE. Any other value is
            ' appended after "where" as raw SQL, so an empty string yields an incomplete statement
            ' that the server rejects.
            If Criteria Is Nothing Then
                Command.CommandText = "Truncate Table ProcessedPOSplitHeader"
            Else
                Command.CommandText = "delete from ProcessedPOSplitHeader where " & Criteria
            End If
            Return Command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Criteria is the whole SQL text, not a WHERE clause. The first column of the first row is
    ''' converted to Integer, so a SELECT COUNT(*) query returns the match count. A query that
    ''' returns no rows makes ExecuteScalar give Nothing, which converts to 0.
    ''' </summary>
    Public Shared Function CheckExists(ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing) As Integer
        Dim Command As SqlCommand
        Try
            Command = New SqlCommand
            Command.Connection = TempCon
            Command.Transaction = TempTrans
            Command.CommandTimeout = 0
            Command.CommandType = CommandType.Text
            Command.CommandText = Criteria
            Return CType(Command.ExecuteScalar(), Integer)
        Catch ex As Exception
            Throw ex
        Finally
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
        End Try
    End Function
End Class 'ProcessedPOSplitHeader
