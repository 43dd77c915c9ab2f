Imports System.Data.OleDb
#If Not iSeriesVersion Then
Imports System.Data.SqlClient
#End If
Imports System.Data
Imports Fennoren
Imports Fennoren.DShopaid.Data

''' <summary>
''' SQL Server variant of GenericRejectedBatch. It also offers GetLastCode, which returns the
''' highest GenBatchCode in RejectedBatches.
''' </summary>
<Serializable()> _
Public Class RejectedBatch
    Inherits GenericRejectedBatch

#Region " Constructors: "
    ''' <summary>
    ''' When iSeriesVersion is defined, ActionCommand and ConnectionType are not assigned here and
    ''' keep whatever the base constructor set.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
#If Not iSeriesVersion Then
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
#End If
    End Sub

    ''' <summary>
    ''' Loads the row matching Condition at once. Not-found and overflow exceptions reach the
    ''' caller, who then gets no instance.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
#If Not iSeriesVersion Then
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
#End If
        Try
            ' The override ignores the Reader argument, so Nothing is passed.
            SetFieldValuesToFieldMembers(Nothing)
        Catch RejectedBatchNotFoundExc As RejectedBatchNotFoundException
            Throw RejectedBatchNotFoundExc
        Catch RejectedBatchOverflowExc As RejectedBatchOverflowException
            Throw RejectedBatchOverflowExc
        Catch Exc As Exception
            Throw Exc
        End Try
    End Sub
#End Region

#Region " Methods: "

    ''' <summary>
    ''' Loads 1 record matching the Condition property
    ''' </summary>
    ''' <exception cref="Fennoren.DShopaid.Data.RejectedBatchNotFoundException"></exception>
    ''' <exception cref="Fennoren.DShopaid.Data.RejectedBatchOverflowException"></exception>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim Cmd As SqlCommand
        Dim cmdText As String
        Dim Reader1 As SqlDataReader
        Try
            If IsLockRequired Then
                ' With Table "T" and Condition "BatchId = 8", the locked text is "SELECT * FROM T
                ' WITH (UPDLOCK) WHERE BatchId = 8".
                cmdText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                cmdText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            Cmd = New SqlCommand(cmdText, DirectCast(Connection, SqlConnection))
            Cmd.Transaction = DirectCast(Transaction, SqlTransaction)
            Reader1 = Cmd.ExecuteReader()
            ' Zero rows throw not-found. Exactly one row maps and returns. Two or more rows map
            ' the first row and then throw overflow.
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                If Reader1.Read Then
                    Reader1.Close()
                    Cmd.Dispose()
                    Throw New RejectedBatchOverflowException(Me.Condition)
                Else
                    Reader1.Close()
                    Cmd.Dispose()
                End If
            Else
                Reader1.Close()
                Cmd.Dispose()
                Throw New RejectedBatchNotFoundException(Me.Condition)
            End If


        Catch RejectedBatchNotFoundExc As RejectedBatchNotFoundException
            Throw RejectedBatchNotFoundExc
        Catch RejectedBatchOverflowExc As RejectedBatchOverflowException
            Throw RejectedBatchOverflowExc
        Catch exc As Exception
            Throw exc
        Finally
            ' Cleans up only when an unexpected exception skipped the Close and Dispose calls in
            ' the branches.
            If Reader1 IsNot Nothing AndAlso Not Reader1.IsClosed Then Reader1.Close()
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Shared, so it needs no instance. It reads the current highest GenBatchCode and leaves
    ''' choosing the next code to the caller.
    ''' </summary>
    Public Overloads Shared Function GetLastCode(ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing) As Integer
        Dim Cmd As SqlCommand
        Dim lastCode As Integer = 0
        Try
            Cmd = New SqlCommand
            Cmd.Connection = DirectCast(Con, SqlConnection)
            ' Without Trans the command runs in autocommit, and the update lock is released when
            ' the statement ends.
            If Not Trans Is Nothing Then Cmd.Transaction = DirectCast(Trans, SqlTransaction)
            ' ISNULL turns the MAX of an empty table into 0; codes 3, 5 and 9 return 9. Inside
            ' Trans, UPDLOCK makes a concurrent caller's same query wait until commit, so both
            ' cannot read the same maximum.
            Cmd.CommandText = "select isnull(Max(GenBatchCode),0) as LastId from RejectedBatches with (updLock)"
            Cmd.CommandType = CommandType.Text
            ' A timeout of 0 lets the query wait without limit, including while it is blocked on
            ' another transaction's lock.
            Cmd.CommandTimeout = 0

            lastCode = CInt(Cmd.ExecuteScalar)

        Catch exc As Exception
            Throw exc
        End Try

        Return lastCode
    End Function


#End Region

End Class
