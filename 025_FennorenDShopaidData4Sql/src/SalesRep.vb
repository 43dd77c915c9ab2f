Imports Fennoren.DShopaid.Data
Imports Fennoren.DShopaid
Imports System.Data.SqlClient

<Serializable()> Public Class SalesRep
    Inherits GenericSalesRep
    ''' <summary>
    ''' Creates an unloaded SalesRep bound to the caller's connection and optional transaction; no
    ''' query runs here.
    ''' </summary>
    Public Sub New(ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' These SQL Server settings are assigned after MyBase.New returns, so they are in place
        ' for every later call on the object.
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the matching row during construction, so a New that returns has filled the fields from
    ''' exactly one row. No row raises SalesRepNotFoundException and several rows raise
    ''' SalesRepOverflowException.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As System.Data.IDbConnection, Optional ByVal Transaction As System.Data.IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch NotFoundEx As SalesRepNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As SalesRepOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The Reader argument is not used. The method runs its own SELECT on Table filtered by
    ''' Condition, copies the first row through the base implementation and insists on exactly one
    ''' match.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Dim SqlCmnd As SqlCommand
        Dim Query As String
        Dim SQLReader As SqlDataReader
        Try
            If Me.IsLockRequired Then
                ' UPDLOCK makes SQL Server take update locks on the matched row and hold them for
                ' the enclosing transaction, so no other session can take the same row for update
                ' before this one writes back.
                Query = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                Query = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            SqlCmnd = New SqlCommand(Query, Connection)
            ' The command joins the caller's transaction, because SqlClient refuses to run a
            ' command on a connection that has a pending local transaction unless the command is
            ' enlisted in it.
            SqlCmnd.Transaction = Transaction
            SQLReader = SqlCmnd.ExecuteReader()
            If SQLReader.HasRows Then
                SQLReader.Read()
                MyBase.SetFieldValuesToFieldMembers(SQLReader)
                ' A second successful Read means Condition matched more than one row. The first
                ' row is already copied into the fields, but the exception still aborts the load.
                If SQLReader.Read() Then
                    SQLReader.Close()
                    SqlCmnd.Dispose()
                    Throw New SalesRepOverflowException(Me.Condition)
                End If
                SQLReader.Close()
                SqlCmnd.Dispose()
            Else
                SQLReader.Close()
                SqlCmnd.Dispose()
                Throw New SalesRepNotFoundException(Me.Condition)
            End If
        Catch NotFoundEx As SalesRepNotFoundException
            Throw NotFoundEx
        Catch OverflowEx As SalesRepOverflowException
            Throw OverflowEx
        Catch ex As Exception
            Throw ex
        Finally
            If SQLReader IsNot Nothing AndAlso Not SQLReader.IsClosed Then SQLReader.Close()
            SqlCmnd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Inserts one SalesRepTrans row per SalesRep row for the given month and fills only
    ''' MonthofStatistics and SalesmanCode. The other columns take whatever the table supplies.
    ''' </summary>
    Public Shared Sub CreateSalesRepTrans(ByVal MonthofStatistics As Date, ByVal Tempcon As System.Data.IDbConnection, ByVal TempTrans As IDbTransaction)
        Dim CmnSaleRepTrans As SqlCommand
        Dim SQLInsSalesRepTrans As String
        Try
            SQLInsSalesRepTrans = "Insert into SalesRepTrans(MonthofStatistics,SalesmanCode) "
            SQLInsSalesRepTrans = SQLInsSalesRepTrans & " Select @MonthofStatistics,SalesmanCode from SalesRep"
            CmnSaleRepTrans = New SqlCommand
            With CmnSaleRepTrans
                .Connection = Tempcon
                If TempTrans IsNot Nothing Then .Transaction = TempTrans
                .CommandText = SQLInsSalesRepTrans
                .CommandType = CommandType.Text
                ' .Date drops the time of day, so a value carrying a time is stored as midnight of
                ' that day.
                .Parameters.AddWithValue("@MonthofStatistics", MonthofStatistics.Date)
                ' A timeout of zero lets the insert run without a time limit, because it copies
                ' every SalesRep row.
                .CommandTimeout = 0
            End With
            CmnSaleRepTrans.ExecuteNonQuery()
            CmnSaleRepTrans.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
