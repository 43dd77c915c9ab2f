Imports System.Data
Imports System.Data.SqlClient
Imports System
Imports Fennoren.Win.Shopaid

''' <summary>
''' SQL Server binding for the generic processed supplier DC detail entity; both constructors
''' install a SqlCommand as ActionCommand and set the connection type to MSSQL.
''' </summary>
<System.Serializable()> Public Class ProcessedSupplierDCDetail : Inherits GenericProcessedSupplierDCDetail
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
            ' Fills the fields from the one row matching Condition; the argument is Nothing
            ' because the override issues its own SELECT.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As ProcessedSupplierDCDetailNotFoundException
            Throw ex
        Catch ex As ProcessedSupplierDCDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Reads with its own reader instead of the Reader argument and demands a single match. Zero
    ''' rows throw the not-found exception. More than one row throws the overflow exception, though
    ''' the base copy of the first row has already run by then.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)

        Dim Command As SqlCommand, Query As String
        Dim SQLReader As SqlDataReader
        Try
            ' With the lock flag set, UPDLOCK keeps the selected rows under update locks until the
            ' caller's transaction ends.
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
                    Throw New ProcessedSupplierDCDetailOverflowException(Condition)
                Else
                    SQLReader.Close()
                    Command.Dispose()
                End If
            Else
                SQLReader.Close()
                Command.Dispose()
                Throw New ProcessedSupplierDCDetailNotFoundException(Condition)
            End If
        Catch ex As ProcessedSupplierDCDetailNotFoundException
            Throw ex
        Catch ex As ProcessedSupplierDCDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Closes whatever an exception left open; on normal paths the reader and command were
            ' already released above.
            If SQLReader IsNot Nothing AndAlso SQLReader.IsClosed = False Then
                SQLReader.Close()
            End If
            If Command IsNot Nothing Then
                Command.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Criteria is always placed after "where" as raw SQL. The zero timeout lets the delete run
    ''' with no client-side limit, and the affected row count from ExecuteNonQuery is discarded.
    ''' </summary>
    Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
        Dim Command As SqlCommand
        Try
            Command = New SqlCommand
            With Command
                .Connection = Tempcon
                .Transaction = TempTrans
                .CommandText = "Delete From ProcessedSupplierDCDetail where " & Criteria
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Command.ExecuteNonQuery()
            Command.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Returns a one-row table whose two unnamed columns hold the number of detail rows for the DC
    ''' number and the sum of their Quantity. For example, three rows with quantities 2, 5 and 3
    ''' give (3, 10). With no match, the count is 0 and the sum is DBNull.
    ''' </summary>
    Public Shared Function GetData(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal GrnNo As Long) As DataTable
        Dim Command As SqlCommand, Adapter As SqlDataAdapter, GrnData As DataTable
        Try
            Command = New SqlCommand
            With Command
                .Connection = Tempcon
                .Transaction = TempTrans
                ' GrnNo is a Long, so concatenation inserts only its digits and sign.
                .CommandText = "Select Count(*),Sum(Quantity) From ProcessedSupplierDCDetail where DcNumber=" & GrnNo
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            GrnData = New DataTable
            Adapter = New SqlDataAdapter(Command)
            Adapter.Fill(GrnData)
            Return GrnData
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class 'ProcessedSupplierDCDetail
