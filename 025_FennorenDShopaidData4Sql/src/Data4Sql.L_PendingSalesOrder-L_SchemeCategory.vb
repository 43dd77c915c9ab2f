Imports System.Data.SqlClient
''' <summary>
''' Binds the generic pending-sales-order-detail record to SQL Server. Each constructor installs an
''' SqlCommand as ActionCommand and sets the connection type to MSSQL. The Condition constructor
''' loads its row at once, so a constructed instance holds exactly one matching row or is never
''' returned.
''' </summary>
<Serializable()> _
Public Class L_pendingsalesorderdetail
    Inherits GenericL_pendingsalesorderdetail
    ''' <summary>
    ''' No query runs here, so field values stay as the base constructor leaves them.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Comment the line below if the Action Command Is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Condition is a raw SQL WHERE fragment that the base stores and the loader below splices into
    ''' its SELECT. Construction fails with NotFound for zero matches and Overflow for two or more.
    ''' IsLockRequired only reaches the base, because this class's loader adds no lock hint.
    ''' </summary>
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'Comment the line below if the Action Command is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Nothing is enough because the override ignores its Reader argument and opens its own
            ' reader from Table and Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As L_pendingsalesorderdetailNotFoundException
            Throw ex
        Catch ex As L_pendingsalesorderdetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the single row matching Condition. It runs SELECT * on the shared Connection inside
    ''' Transaction, lets the base copy the first row into the field members, then reads once more
    ''' to prove there is no second row. Connection must really be an SqlConnection, or the CType
    ''' cast fails before any query runs.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlStmt = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim SqlCom As New SqlCommand(SqlStmt, CType(Connection, SqlClient.SqlConnection))
            ' When the connection has a pending local transaction, SqlClient refuses to run a
            ' command that is not enlisted in it. The object's Transaction therefore has to be the
            ' one pending on Connection.
            SqlCom.Transaction = Transaction
            Dim DR As SqlDataReader
            DR = SqlCom.ExecuteReader
            ' HasRows separates the zero-match case, which goes straight to NotFound without
            ' touching the fields.
            If DR.HasRows Then
                DR.Read()
                ' The base mapping reads the current row, so it must come after the first Read and
                ' before the second Read moves the reader on.
                MyBase.SetFieldValuesToFieldMembers(DR)
                ' A true second Read means Condition matched at least two rows, for example a
                ' Condition on OrderNumber alone for an order with two products. The fields
                ' already hold the first row when Overflow is thrown.
                If DR.Read Then
                    ' The reader is closed before throwing so the connection is free for the next
                    ' command. Without multiple active result sets, a SqlConnection allows only
                    ' one open reader.
                    DR.Close()
                    SqlCom.Dispose()
                    Throw New L_pendingsalesorderdetailOverflowException(Condition)
                Else
                    DR.Close()
                    SqlCom.Dispose()
                End If
            Else
                DR.Close()
                SqlCom.Dispose()
                Throw New L_pendingsalesorderdetailNotFoundException(Condition)
            End If
        Catch ex As L_pendingsalesorderdetailNotFoundException
            Throw ex
        Catch ex As L_pendingsalesorderdetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Builds pending lines from sales order details and returns the number of rows inserted. It
    ''' inserts one row per OrderNumber, OrderDate, ProductCode and Orgcode group, writing the
    ''' summed Qty into two columns followed by a literal 0. The insert names no target columns, so
    ''' L_PendingSalesOrderDetails must list its columns in exactly that order. Example: three
    ''' detail lines of one order and product with Qty 2, 3 and 5 become one row carrying 10, 10 and
    ''' 0.
    ''' </summary>
    Public Shared Function UpdatePSOTabel(ByVal TempCon As IDbConnection, _
                                    Optional ByVal TempTrans As IDbTransaction = Nothing, _
                                    Optional ByVal Criteria As String = Nothing) As Integer
        Dim cmd As SqlCommand
        Try
            cmd = New SqlCommand
            cmd.Connection = TempCon
            cmd.Transaction = TempTrans
            ' A CommandTimeout of 0 lets the insert run with no client-side time limit.
            cmd.CommandTimeout = 0
            cmd.CommandType = CommandType.Text
            ' When Criteria is given, it filters detail rows before grouping, so only matching
            ' lines add to the sums. When Criteria is Nothing or empty, groups are built from the
            ' whole table.
            Dim sql As String = "insert into L_PendingSalesOrderDetails SELECT OrderNumber,OrderDate,ProductCode,SUM(Qty),SUM(Qty),0,Orgcode FROM L_SalesOrderDetail" & If(String.IsNullOrEmpty(Criteria), "", " WHERE " & Criteria) & " GROUP BY OrderNumber, OrderDate, ProductCode,Orgcode"
            cmd.CommandText = sql
            UpdatePSOTabel = cmd.ExecuteNonQuery
        Catch ex As Exception
            Throw ex
        Finally
            ' cmd is Nothing only if constructing the SqlCommand itself failed, and this guard
            ' covers that case.
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Function
End Class

<Serializable()> _
Public Class L_Product
    Inherits GenericL_Product
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Comment the line below if the Action Command Is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'Comment the line below if the Action Command is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As L_ProductNotFoundException
            Throw ex
        Catch ex As L_ProductOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlStmt = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim SqlCom As New SqlCommand(SqlStmt, CType(Connection, SqlClient.SqlConnection))
            SqlCom.Transaction = Transaction
            Dim DR As SqlDataReader
            DR = SqlCom.ExecuteReader
            If DR.HasRows Then
                DR.Read()
                MyBase.SetFieldValuesToFieldMembers(DR)
                If DR.Read Then
                    DR.Close()
                    SqlCom.Dispose()
                    Throw New L_ProductOverflowException(Condition)
                Else
                    DR.Close()
                    SqlCom.Dispose()
                End If
            Else
                DR.Close()
                SqlCom.Dispose()
                Throw New L_ProductNotFoundException(Condition)
            End If
        Catch ex As L_ProductNotFoundException
            Throw ex
        Catch ex As L_ProductOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns the highest Batchcode recorded for the product in L_Batches, or 0 when the product
    ''' has none. No transaction is assigned, so it can only run on a connection with no pending
    ''' local transaction.
    ''' </summary>
    Public Shared Function L_GetLastBatchCode(ByVal Productcode As Long, _
                                      ByVal TempCon As IDbConnection) As Long
        Try
            Dim cmd As New SqlCommand
            With cmd
                .Connection = TempCon
                .CommandText = "Select Max(Batchcode) from L_Batches where Productcode = " & Productcode & ""
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim GetID As Integer
            Dim dr As SqlClient.SqlDataReader
            dr = cmd.ExecuteReader
            ' MAX over no rows still yields one row holding NULL, so the IsDBNull test is what
            ' leaves the result at 0.
            If dr.Read Then
                If Not IsDBNull(dr(0)) Then GetID = dr(0)
            End If
            dr.Close()
            L_GetLastBatchCode = GetID
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Totals Stock over all batches of one product, so batches of 4 and 6 give 10. HAVING filters
    ''' after grouping, so a product with no batches yields no row at all and the result stays 0.
    ''' </summary>
    Public Shared Function L_GetTotalStock(ByVal Pcode As Long, _
                                            ByVal TempCon As IDbConnection, _
                                            Optional ByVal TempTrans As IDbTransaction = Nothing) As Double
        Try
            Dim cmdtext As String
            cmdtext = "select sum(Stock) as Stock From L_Batches Group by ProductCode having ProductCode = " & Pcode
            Dim cmd As New SqlCommand
            With cmd
                .Connection = TempCon
                ' The transaction is attached only when given. Pass it whenever the connection has
                ' one pending, and the sum will then also see batch changes made earlier in that
                ' transaction.
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = cmdtext
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim stock As Double
            Dim dr As SqlClient.SqlDataReader
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Not IsDBNull(dr(0)) Then stock = dr(0)
            End If
            dr.Close()
            L_GetTotalStock = stock
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Computes the same total from the month-end snapshot in MonthEndBatches. The date is
    ''' rewritten as year, month and a fixed day 01 in the yyyyMM01 form, so any day of a month
    ''' selects that month's snapshot rows.
    ''' </summary>
    Public Shared Function L_GetTotalStock(ByVal Pcode As Long, _
                                               ByVal MonOfStatistics As Date, _
                                               ByVal TempCon As IDbConnection, _
                                               Optional ByVal TempTrans As IDbTransaction = Nothing) As Double
        Try
            Dim cmdtext As String
            cmdtext = "select sum(Stock) as Stock From MonthEndBatches where " & _
                        "MonthofStatistics ='" & Format(MonOfStatistics, "yyyyMM01") & "'" & _
                        " Group by ProductCode having ProductCode = " & Pcode
            Dim cmd As New SqlCommand
            With cmd
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = cmdtext
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim stock As Double
            Dim dr As SqlClient.SqlDataReader
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Not IsDBNull(dr(0)) Then stock = dr(0)
            End If
            dr.Close()
            L_GetTotalStock = stock
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Reads the highest ProductCode under UPDLOCK inside TempTrans, which is required here, and
    ''' returns 0 for an empty table. The update locks last until that transaction commits or rolls
    ''' back, so another transaction running the same locked read waits rather than seeing the same
    ''' maximum.
    ''' </summary>
    Public Shared Function L_GetLastProductCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Try
            Dim cmd As New SqlCommand
            With cmd
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = "Select Max(Productcode) from L_Products with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Dim GetID As Integer
            Dim dr As SqlClient.SqlDataReader
            dr = cmd.ExecuteReader
            If dr.Read Then
                If Not IsDBNull(dr(0)) Then GetID = dr(0)
            End If
            dr.Close()
            L_GetLastProductCode = GetID
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Inserts one ProductTrans row per L_Products row for the given month, written as an MM/dd/yy
    ''' text literal, or only for the rows matched by Criteria. Unlike L_CreateSpecificProductTrans,
    ''' it does not check for rows that already exist for that month.
    ''' </summary>
    Public Shared Function L_CreateProductTrans(ByVal MonthofStatistics As Date, _
                                            ByVal TempCon As IDbConnection, _
                                            Optional ByVal TempTrans As IDbTransaction = Nothing, _
                                            Optional ByVal Criteria As String = Nothing)
        Try
            Dim sqlstmt As String
            sqlstmt = "Insert into ProductTrans " & _
                        "(MonthofStatistics,ProductCode) " & _
                        "Select '" & Format(MonthofStatistics, "MM/dd/yy") & "',ProductCode" & _
                        " from L_Products "
            ' Only a Criteria of Nothing skips the filter; any other value is appended as a raw
            ' WHERE clause.
            If Not Criteria Is Nothing Then
                sqlstmt = sqlstmt & " where " & Criteria
            End If

            Dim cmd As New SqlCommand
            With cmd
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = sqlstmt
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Adds ProductTrans rows only for products that still lack one for the month. The left outer
    ''' join matches an existing row on product and month, and keeping rows where
    ''' ProductTrans.ProductCode is null leaves just the unmatched products. A repeat call for the
    ''' same month therefore inserts nothing.
    ''' </summary>
    Public Shared Function L_CreateSpecificProductTrans(ByVal MonthofStatistics As Date, _
                                            ByVal TempCon As IDbConnection, _
                                            Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim sqlstmt As String
            sqlstmt = "Insert into ProductTrans " & _
                        "(MonthofStatistics,ProductCode) "
            sqlstmt = sqlstmt & _
                                " Select '" & Format(MonthofStatistics, "MM/dd/yy") & "'," & _
                                " L_Products.ProductCode"
            sqlstmt = sqlstmt & " from L_Products"
            sqlstmt = sqlstmt & " left outer join ProductTrans"
            sqlstmt = sqlstmt & " on ProductTrans.ProductCode=L_Products .ProductCode"
            sqlstmt = sqlstmt & " and ProductTrans.MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "'"
            ' Only products whose CreationDate is no later than one month after MonthofStatistics
            ' qualify. For a first-of-month value, that means products created up to and including
            ' the first day of the next month.
            sqlstmt = sqlstmt & " where CreationDate<=DateAdd(m,1,'" & Format(MonthofStatistics, "MM/dd/yy") & "')"
            sqlstmt = sqlstmt & " and ProductTrans.ProductCode  is null"

            Dim cmd As New SqlCommand
            With cmd
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = sqlstmt
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Asks the server for a 1 or 0 status through IF EXISTS and converts that scalar to Boolean,
    ''' so an empty L_Products gives False. The command gets no transaction, which limits it to
    ''' connections with none pending.
    ''' </summary>
    Public Shared Function L_IsProductExists(ByVal Con As IDbConnection) As Boolean
        Dim cmd As SqlCommand
        L_IsProductExists = False
        Try
            Dim sqlstmt As String
            sqlstmt = "if exists(select top 1 ProductCode "
            sqlstmt = sqlstmt & " from L_Products)"
            sqlstmt = sqlstmt & " select 1 as status "
            sqlstmt = sqlstmt & " else "
            sqlstmt = sqlstmt & " select 0 as status"
            cmd = New SqlCommand
            With cmd
                .Connection = Con
                .CommandText = sqlstmt
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            L_IsProductExists = cmd.ExecuteScalar
        Catch ex As Exception
            Throw ex
        Finally
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads TaxAmount for one product through a DataAdapter. Fill opens a closed connection itself
    ''' and closes it again afterwards, but leaves an already open connection open.
    ''' </summary>
    Public Shared Function L_getTaxAmount(ByVal Con As IDbConnection, ByVal PCode As Integer) As Double
        Dim adp As New SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        Try
            Dim sql As String
            sql = "select TaxAmount from L_products where ProductCode=" & PCode

            Dim cmd As New SqlClient.SqlCommand
            With cmd
                .Connection = Con
                .CommandText = sql
                .CommandType = CommandType.Text
            End With
            adp.SelectCommand = cmd
            adp.Fill(ds)
        Catch ex As Exception
            Throw ex
        End Try
        ' The value comes from the first row, so a product code with no row raises an index
        ' exception here rather than returning 0.
        L_getTaxAmount = ds.Tables(0).Rows(0).Item(0)

    End Function

End Class

''' <summary>
''' Same SQL Server binding as L_pendingsalesorderdetail, over the generic sales order detail
''' record. The Condition constructor must find exactly one row or it fails with NotFound or
''' Overflow.
''' </summary>
<Serializable()> _
Public Class L_salesOrderDetail
    Inherits GenericL_salesOrderDetail
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Comment the line below if the Action Command Is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'Comment the line below if the Action Command is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As L_salesOrderDetailNotFoundException
            Throw ex
        Catch ex As L_salesOrderDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same single-row loader as above. It runs SELECT * with Condition on the shared connection
    ''' and transaction and maps the first row through the base. It throws Overflow if a second row
    ''' follows and NotFound if there are none.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlStmt = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim SqlCom As New SqlCommand(SqlStmt, CType(Connection, SqlClient.SqlConnection))
            SqlCom.Transaction = Transaction
            Dim DR As SqlDataReader
            DR = SqlCom.ExecuteReader
            If DR.HasRows Then
                DR.Read()
                MyBase.SetFieldValuesToFieldMembers(DR)
                If DR.Read Then
                    DR.Close()
                    SqlCom.Dispose()
                    Throw New L_salesOrderDetailOverflowException(Condition)
                Else
                    DR.Close()
                    SqlCom.Dispose()
                End If
            Else
                DR.Close()
                SqlCom.Dispose()
                Throw New L_salesOrderDetailNotFoundException(Condition)
            End If
        Catch ex As L_salesOrderDetailNotFoundException
            Throw ex
        Catch ex As L_salesOrderDetailOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class

''' <summary>
''' Same SQL Server binding for the generic sales order header. Its Condition constructor yields an
''' instance only when exactly one header row matches.
''' </summary>
<Serializable()> _
Public Class L_SalesOrderHeader
    Inherits GenericL_SalesOrderHeader
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Comment the line below if the Action Command Is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'Comment the line below if the Action Command is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As L_SalesOrderHeaderNotFoundException
            Throw ex
        Catch ex As L_SalesOrderHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same loader again: no lock hint, first row mapped through the base, Overflow on a second
    ''' row, NotFound on none.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlStmt = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim SqlCom As New SqlCommand(SqlStmt, CType(Connection, SqlClient.SqlConnection))
            SqlCom.Transaction = Transaction
            Dim DR As SqlDataReader
            DR = SqlCom.ExecuteReader
            If DR.HasRows Then
                DR.Read()
                MyBase.SetFieldValuesToFieldMembers(DR)
                If DR.Read Then
                    DR.Close()
                    SqlCom.Dispose()
                    Throw New L_SalesOrderHeaderOverflowException(Condition)
                Else
                    DR.Close()
                    SqlCom.Dispose()
                End If
            Else
                DR.Close()
                SqlCom.Dispose()
                Throw New L_SalesOrderHeaderNotFoundException(Condition)
            End If
        Catch ex As L_SalesOrderHeaderNotFoundException
            Throw ex
        Catch ex As L_SalesOrderHeaderOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class

''' <summary>
''' Same SQL Server binding for the generic scheme category record, loading exactly one row when
''' constructed with a Condition.
''' </summary>
<Serializable()> _
Public Class L_SchemeCategory
    Inherits GenericL_SchemeCategory
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        'Comment the line below if the Action Command Is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub
    Public Sub New(ByVal Condition As String, _
                    ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        'Comment the line below if the Action Command is another than SqlClient.SqlCommand
        ActionCommand = New SqlClient.SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As L_SchemeCategoryNotFoundException
            Throw ex
        Catch ex As L_SchemeCategoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same loader pattern: Condition must match one row exactly, otherwise the matching NotFound
    ''' or Overflow exception is thrown after the reader is closed.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim SqlStmt = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim SqlCom As New SqlCommand(SqlStmt, CType(Connection, SqlClient.SqlConnection))
            SqlCom.Transaction = Transaction
            Dim DR As SqlDataReader
            DR = SqlCom.ExecuteReader
            If DR.HasRows Then
                DR.Read()
                MyBase.SetFieldValuesToFieldMembers(DR)
                If DR.Read Then
                    DR.Close()
                    SqlCom.Dispose()
                    Throw New L_SchemeCategoryOverflowException(Condition)
                Else
                    DR.Close()
                    SqlCom.Dispose()
                End If
            Else
                DR.Close()
                SqlCom.Dispose()
                Throw New L_SchemeCategoryNotFoundException(Condition)
            End If
        Catch ex As L_SchemeCategoryNotFoundException
            Throw ex
        Catch ex As L_SchemeCategoryOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


End Class
