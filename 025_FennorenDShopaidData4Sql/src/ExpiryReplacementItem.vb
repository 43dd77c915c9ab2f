''' <summary>
''' Maps expiry replacement items to SQL Server and can fill their table from customer adjustment
''' details. Instances load one row by Condition, optionally under UPDLOCK. They raise
''' ExpiryReplacementItemNotFoundException or ExpiryReplacementItemOverflowException when the match
''' is not exactly one row. UpdateExpiryReplacementTable inserts summed quantities for one
''' adjustment transaction and day and returns the inserted row count. It runs on the caller's
''' connection and, when one is supplied, the caller's transaction.
''' </summary>
<Serializable()> Public Class ExpiryReplacementItem
    Inherits GenericExpiryReplacementItem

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
        Catch ex1 As ExpiryReplacementItemNotFoundException
            Throw ex1
        Catch ex2 As ExpiryReplacementItemOverflowException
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
                    Throw New ExpiryReplacementItemOverflowException(Condition)
                End If

                Reader2.Close()
                Comm.Dispose()
            Else
                Reader2.Close()
                Comm.Dispose()
                Throw New ExpiryReplacementItemNotFoundException(Condition)
            End If

        Catch ex1 As ExpiryReplacementItemNotFoundException
            Throw ex1
        Catch ex2 As ExpiryReplacementItemOverflowException
            Throw ex2
        Catch ex As Exception
            Throw ex
        Finally
            If Reader2 IsNot Nothing AndAlso Reader2.IsClosed = False Then Reader2.Close()
            If Comm IsNot Nothing Then Comm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Each group of CustomerAdjdetail rows sharing ProductCode, TransNo, AdjustmentDate and
    ''' CustomerCode becomes one ExpiryReplacementItems row. In that row, TransNo becomes
    ''' ClaimNumber, AdjustmentDate becomes ClaimDate, and Quantity and FreeQty are summed. For
    ''' example, two rows for one product at the same date and customer, with quantities 3 and 4 and
    ''' free quantities 1 and 0, give Qty 7 and FreeQty 1. Rows whose AdjustmentDate differs only in
    ''' time land in separate groups. The result is ExecuteNonQuery's affected count, which is 0
    ''' when nothing matches.
    ''' </summary>
    Public Shared Function UpdateExpiryReplacementTable(ByVal TransNo As String, ByVal TransDate As Date, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing) As Integer
        Dim Comm As SqlClient.SqlCommand
        Dim Result As Integer = 0
        Try
            Comm = New SqlClient.SqlCommand
            With Comm
                .Connection = Con
                If Trans Is Nothing = False Then .Transaction = Trans

                .CommandText = "Insert into ExpiryReplacementItems(CustomerCode,ClaimNumber,ClaimDate,ProductCode,Qty,FreeQty)" & _
                    "Select CustomerCode,TransNo,AdjustmentDate,ProductCode,Sum(Quantity) ,Sum(FreeQty)" & _
                    "from CustomerAdjdetail Where CustomerAdjDetail.TransNo = @TransNo And AdjustmentDate >= @FromDate And AdjustmentDate < @ToDate " & _
                    "group by productcode,TransNo,Adjustmentdate, CustomerCode"
                ' TransNo is trimmed before matching, so a Nothing TransNo raises
                ' NullReferenceException before any query runs.
                .Parameters.AddWithValue("@TransNo", TransNo.Trim)
                .Parameters.AddWithValue("@FromDate", TransDate.Date)
                ' The half-open range from midnight of TransDate to the next midnight covers the
                ' whole day, whatever time TransDate carries.
                .Parameters.AddWithValue("@ToDate", TransDate.Date.AddDays(1))
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                Result = .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Throw ex
        End Try
        Return Result
    End Function
End Class
