''' <summary>
''' Maps expiry batch rows to SQL Server and adds two shared table-wide operations. Instances load
''' one row by Condition, optionally under UPDLOCK, and fail with ExpiryBatchNotFoundException or
''' ExpiryBatchOverflowException when the match is not unique. GetLastCode reports the highest
''' GenBatchCode. CreateMonthEndExpiryBatch copies every batch that still has stock into
''' MonthEndExpiryBatches, stamped with a statistics month. Both shared members run on the caller's
''' connection and, when one is given, the caller's transaction.
''' </summary>
<Serializable()> Public Class ExpiryBatch
    Inherits GenericExpiryBatch


#Region "Constructors"

    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing) ' Retieve values based on the search conditions parameter 
        Catch ex1 As ExpiryBatchNotFoundException
            Throw ex1
        Catch ex2 As ExpiryBatchOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Comm As SqlClient.SqlCommand
        Dim SQL As String
        Dim Reader2 As SqlClient.SqlDataReader
        Try
            If IsLockRequired Then
                SQL = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                SQL = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            Comm = New SqlClient.SqlCommand(SQL, Connection)
            Comm.Transaction = Transaction
            Reader2 = Comm.ExecuteReader

            If Reader2.HasRows Then
                Reader2.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader2)
                If Reader2.Read() Then
                    Reader2.Close()
                    Comm.Dispose()
                    Throw New ExpiryBatchOverflowException(Condition)
                End If

                Reader2.Close()
                Comm.Dispose()
            Else
                Reader2.Close()
                Comm.Dispose()
                Throw New ExpiryBatchNotFoundException(Condition)
            End If

        Catch ex1 As ExpiryBatchNotFoundException
            Throw ex1
        Catch ex2 As ExpiryBatchOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        Finally
            If Reader2 IsNot Nothing AndAlso Reader2.IsClosed = False Then Reader2.Close()
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try
    End Sub
    Public Shared Function GetLastCode(ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Int32
        Dim LastId As Int32 = 0
        Dim Comm As SqlClient.SqlCommand

        Try
            Comm = New SqlClient.SqlCommand
            With Comm
                .Connection = Con
                If Trans Is Nothing = False Then .Transaction = Trans
                ' ISNULL turns the MAX of an empty table into 0, so an empty table returns 0 and
                ' rows with codes 5 and 12 return 12. The update lock is held until Trans ends, so
                ' another caller running this query in its own transaction waits. Without Trans,
                ' the lock ends with the statement.
                .CommandText = "select isnull(Max(GenBatchCode),0) as LastId from ExpiryBatches with (updLock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                LastId = CInt(.ExecuteScalar)
            End With
        Catch ex As Exception
            Throw ex
        End Try
        Return LastId
    End Function
    'This function creates monthend expiry batch based on the month specified for statistics.
    Public Shared Sub CreateMonthEndExpiryBatch(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim SQL As String
        Dim Comm As SqlClient.SqlCommand
        Try
            SQL = "insert into MonthEndExpiryBatches"
            ' Each inserted row's first column is one month before MonthofStatistics, followed by
            ' every ExpiryBatches column, so MonthEndExpiryBatches must hold the statistics date
            ' first and then the ExpiryBatches columns in the same order. SQL Server reads
            ' yyyyMMdd the same under any language setting. On day 31, DATEADD falls back to the
            ' last day of a shorter previous month. Batches with both Stock and FreeStock at zero
            ' are skipped.
            SQL = SQL & " select dateadd(m,-1,'" & Format(MonthofStatistics, "yyyyMMdd") & "')as MonthofStatistics,ExpiryBatches.*" & _
                  " from ExpiryBatches where (Stock<>0 or FreeStock<>0)"
            Comm = New SqlClient.SqlCommand

            With Comm
                .Connection = TempCon
                If TempTrans Is Nothing = False Then .Transaction = TempTrans
                .CommandText = SQL
                .CommandType = CommandType.Text
                ' Zero means no command timeout, so a large copy is not cut off.
                .CommandTimeout = 0
                .ExecuteNonQuery()
                .Dispose()
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
