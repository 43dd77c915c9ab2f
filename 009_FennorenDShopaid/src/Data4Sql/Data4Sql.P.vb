Option Strict Off
Option Explicit On
Namespace Data4Sql
	<Serializable()> 
    Public Class ProcessedSupplierDCHeader
		Inherits GenericProcessedSupplierDCHeader

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
        End Sub

        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
            Try
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ProcessedSupplierDCHeaderNotFoundException
                Throw ex
            Catch ex As ProcessedSupplierDCHeaderOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim sqlCmd As SqlClient.SqlCommand
                Dim mstrSql As String
                Dim sqlreader As SqlClient.SqlDataReader
                mstrSql = "SELECT * FROM " & Table & " WHERE " & Condition
                sqlCmd = New SqlClient.SqlCommand(mstrSql, Connection)
                ' The command must carry the inherited transaction: SqlClient refuses to run a
                ' command on a connection with a pending local transaction unless the command is
                ' enlisted in that transaction.
                sqlCmd.Transaction = Transaction
                sqlreader = sqlCmd.ExecuteReader

                ' The row count decides the outcome. Zero rows throws NotFound, and one row loads
                ' the fields. Two or more rows load the first row and then throw Overflow. For
                ' example, a Condition matching three rows leaves the first row's values in the
                ' fields, but the caller still receives the Overflow exception.
                If sqlreader.HasRows Then
                    sqlreader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlreader)
                    ' This second Read only checks whether an extra row exists. The fields were
                    ' already copied from the first row, so advancing the reader does not disturb
                    ' them.
                    If sqlreader.Read Then
                        ' The reader is closed before throwing because a SqlConnection without
                        ' multiple active result sets allows only one open reader. Leaving it open
                        ' would make the caller's next command on this connection fail.
                        sqlreader.Close()
                        sqlCmd.Dispose()
                        Throw New ProcessedSupplierDCHeaderOverflowException(Condition)
                    Else
                        sqlreader.Close()
                        sqlCmd.Dispose()
                    End If
                Else
                    ' In the empty case the reader and command are still released before NotFound
                    ' is raised, so the connection is reusable by whoever catches the exception.
                    sqlreader.Close()
                    sqlCmd.Dispose()
                    Throw New ProcessedSupplierDCHeaderNotFoundException(Condition)
                End If

            Catch ex As ProcessedSupplierDCHeaderNotFoundException
                Throw ex
            Catch ex As ProcessedSupplierDCHeaderOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Deletes every ProcessedSupplierDCHeader row matching Criteria inside TempTrans. Criteria
        ''' follows WHERE verbatim, so a Nothing or empty value leaves the statement ending in
        ''' "where" and the server rejects it rather than deleting everything.
        ''' </summary>
        Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Criteria As String)
            Try
                Dim Cmd As SqlClient.SqlCommand
                Cmd = New SqlClient.SqlCommand
                With Cmd
                    .Connection = Tempcon
                    .Transaction = TempTrans
                    .CommandText = "Delete From ProcessedSupplierDCHeader where " & Criteria
                    .CommandType = CommandType.Text
                    ' A timeout of zero removes the client-side time limit, so a long delete is
                    ' not cut off partway through the transaction.
                    .CommandTimeout = 0
                End With
                Cmd.ExecuteNonQuery()
                Cmd.Dispose()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class
	''' <summary>
	''' Products counterpart of the same single-row loader. It adds shared helpers that read batch
	''' codes, stock sums and tax amounts, and that seed monthly ProductTrans rows.
	''' </summary>
	<Serializable()> 
    Public Class Product
        Inherits GenericProduct

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
        End Sub

        ''' <summary>
        ''' Loads the single Products row matching Condition during construction. A missing row
        ''' raises ProductNotFoundException and a duplicate match raises ProductOverflowException,
        ''' so the object never reaches the caller in either case.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
            Try
                ' The Nothing argument is ignored by the override, which builds its own SELECT
                ' from the inherited Table and Condition.
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ProductNotFoundException
                Throw ex
            Catch ex As ProductOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Follows the same none/one/many rule as the header class. NotFound is raised for no rows,
        ''' and Overflow is raised only after the first row has already been copied into the fields.
        ''' </summary>
        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim sqlCmd As SqlClient.SqlCommand
                Dim mstrSql As String
                Dim sqlreader As SqlClient.SqlDataReader
                mstrSql = "SELECT * FROM " & Table & " WHERE " & Condition
                sqlCmd = New SqlClient.SqlCommand(mstrSql, Connection)
                sqlCmd.Transaction = Transaction
                sqlreader = sqlCmd.ExecuteReader

                ' Checking HasRows before the first Read separates the not-found case without
                ' consuming a row in the found case.
                If sqlreader.HasRows Then
                    sqlreader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlreader)
                    If sqlreader.Read Then
                        sqlreader.Close()
                        sqlCmd.Dispose()
                        Throw New ProductOverflowException(Condition)
                    Else
                        sqlreader.Close()
                        sqlCmd.Dispose()
                    End If
                Else
                    sqlreader.Close()
                    sqlCmd.Dispose()
                    Throw New ProductNotFoundException(Condition)
                End If

            Catch ex As ProductNotFoundException
                Throw ex
            Catch ex As ProductOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns the highest Batchcode in Batches for one product. When the product has no
        ''' batches, MAX returns NULL, the IsDBNull test skips the assignment, and the result is 0.
        ''' The command is not enlisted in any transaction, so TempCon must not have a pending
        ''' transaction.
        ''' </summary>
        Public Shared Function GetLastBatchCode(ByVal Productcode As Long, ByVal TempCon As IDbConnection) As Long
            Try
                Dim Cmd As SqlClient.SqlCommand
                Dim Reader As SqlClient.SqlDataReader
                ' The value passes through an Integer before being returned as Long, so batch
                ' codes must fit the Integer range.
                Dim LastBatchCode As Integer
                Cmd = New SqlClient.SqlCommand
                With Cmd
                    .Connection = TempCon
                    ' Productcode is numeric, so it is concatenated without quotes. For example,
                    ' 42 yields "... where Productcode = 42".
                    .CommandText = "Select Max(Batchcode) from Batches where Productcode = " & Productcode & ""
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Reader = Cmd.ExecuteReader
                ' The inner Finally closes the reader and disposes the command even if reading or
                ' converting the value throws. This frees the connection for the next command.
                Try
                    If Reader.Read Then
                        If Not IsDBNull(Reader(0)) Then LastBatchCode = Reader(0)
                    End If
                Finally
                    Reader.Close()
                    Cmd.Dispose()
                End Try
                Return LastBatchCode
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Sums Stock over all Batches rows for one product. GROUP BY ProductCode with HAVING
        ''' ProductCode = Pcode returns either one row for that product or no row at all. No row, or
        ''' an all-NULL sum, leaves the result at 0. For example, batches with stock 4, 6 and 2.5
        ''' return 12.5.
        ''' </summary>
        Public Shared Function GetTotalStock(ByVal Pcode As Long, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Double
            Try
                Dim strSql As String
                Dim Cmd As SqlClient.SqlCommand
                Dim Reader As SqlClient.SqlDataReader
                Dim TotalStock As Double
                strSql = "select sum(Stock) as Stock From Batches Group by ProductCode having ProductCode = " & Pcode
                Cmd = New SqlClient.SqlCommand
                With Cmd
                    .Connection = TempCon
                    ' The transaction is attached only when supplied. The same helper therefore
                    ' works both inside a caller's transaction and on a connection with none open.
                    If Not TempTrans Is Nothing Then
                        .Transaction = TempTrans
                    End If
                    .CommandText = strSql
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Reader = Cmd.ExecuteReader
                If Reader.Read Then
                    If Not IsDBNull(Reader(0)) Then TotalStock = Reader(0)
                End If
                ' Only the reader is closed here, which is what lets the caller run another
                ' command on TempCon afterwards.
                Reader.Close()
                Return TotalStock
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' This overload sums Stock from MonthEndBatches for the month containing MonOfStatistics.
        ''' A product with no rows for that month gives 0, as in the overload above.
        ''' </summary>
        Public Shared Function GetTotalStock(ByVal Pcode As Long, ByVal MonOfStatistics As Date, _
                                                       ByVal TempCon As IDbConnection, _
                                                       Optional ByVal TempTrans As IDbTransaction = Nothing) As Double
            Try
                Dim strSql As String
                Dim Cmd As SqlClient.SqlCommand
                Dim Reader As SqlClient.SqlDataReader
                Dim TotalStock As Double
                ' The format "yyyyMM01" keeps the year and month and writes a literal 01 as the
                ' day. Any day within a month therefore selects the same first-of-month rows, so
                ' callers need not normalise the date themselves.
                strSql = "select sum(Stock) as Stock " & _
                            "From MonthEndBatches " & _
                           "where MonthofStatistics ='" & Format(MonOfStatistics, "yyyyMM01") & _
                           "' Group by ProductCode" & _
                           " having ProductCode = " & Pcode
                Cmd = New SqlClient.SqlCommand
                With Cmd
                    .Connection = TempCon
                    If Not TempTrans Is Nothing Then
                        .Transaction = TempTrans
                    End If
                    .CommandText = strSql
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With

                Reader = Cmd.ExecuteReader
                If Reader.Read Then
                    If Not IsDBNull(Reader(0)) Then TotalStock = Reader(0)
                End If
                Reader.Close()
                Return TotalStock
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Returns the highest ProductCode, or 0 when Products is empty. The UPDLOCK hint takes
        ''' update locks held until TempTrans ends, so a second transaction running the same read
        ''' waits instead of reading the same maximum. That protection lasts only while TempTrans
        ''' stays open.
        ''' </summary>
        Public Shared Function GetLastProductCode(ByVal TempCon As IDbConnection, _
                                                  ByVal TempTrans As IDbTransaction) As Long
            Try
                Dim Cmd As SqlClient.SqlCommand
                Dim Reader As SqlClient.SqlDataReader
                ' As with batch codes, the maximum passes through an Integer, so product codes
                ' must stay within the Integer range.
                Dim LastProductCode As Integer
                Cmd = New SqlClient.SqlCommand
                With Cmd
                    .Connection = TempCon
                    .Transaction = TempTrans
                    .CommandText = "Select Max(Productcode) from Products with (updlock)"
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Reader = Cmd.ExecuteReader
                If Reader.Read Then
                    If Not IsDBNull(Reader(0)) Then LastProductCode = Reader(0)
                End If
                Reader.Close()
                Return LastProductCode
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Inserts one ProductTrans row per Products row, or per row matching Criteria, stamped
        ''' with MonthofStatistics. Nothing here checks for rows already present for that date, so a
        ''' second call for the same date adds another set unless the table itself refuses them.
        ''' </summary>
        Public Shared Function CreateProductTrans(ByVal MonthofStatistics As Date, _
                                                  ByVal TempCon As IDbConnection, _
                                                  Optional ByVal TempTrans As IDbTransaction = Nothing, _
                                                  Optional ByVal Criteria As String = Nothing)
            Try
                Dim strSql As String
                Dim Cmd As SqlClient.SqlCommand

                ' The format "yyyyMMdd" keeps the day, so the stored MonthofStatistics is the
                ' exact date passed in, not the first of its month.
                strSql = "Insert into ProductTrans" & _
                                " (MonthofStatistics,ProductCode)" & _
                                " Select '" & Format(MonthofStatistics, "yyyyMMdd") & _
                                "',ProductCode from Products "
                ' With Criteria left as Nothing, every product gets a row. A supplied Criteria is
                ' appended after WHERE verbatim and is evaluated against Products columns.
                If Criteria IsNot Nothing Then
                    strSql = strSql & " where " & Criteria
                End If
                Cmd = New SqlClient.SqlCommand
                With Cmd
                    .Connection = TempCon
                    If Not TempTrans Is Nothing Then
                        .Transaction = TempTrans
                    End If
                    .CommandText = strSql
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Adds ProductTrans rows only for products that have none for this exact
        ''' MonthofStatistics. The IS NULL test keeps only products the left join could not match,
        ''' so repeating the call for the same date inserts nothing further.
        ''' </summary>
        Public Shared Function CreateSpecificProductTrans(ByVal MonthofStatistics As Date, _
                                                          ByVal TempCon As IDbConnection, _
                                                          Optional ByVal TempTrans As IDbTransaction = Nothing)
            Try
                Dim strSql As String
                Dim Cmd As SqlClient.SqlCommand
                strSql = "Insert into ProductTrans" & _
                                " (MonthofStatistics,ProductCode) "
                strSql = strSql & _
                        " Select '" & Format(MonthofStatistics, "yyyyMMdd") & "',"

                strSql = strSql & _
                            " Products.ProductCode" & _
                            " from Products"

                ' The join matches on both product code and the same MonthofStatistics value. A
                ' product already seeded for this date therefore finds a partner row and is
                ' excluded.
                strSql = strSql & _
                            " left outer join ProductTrans" & _
                            " on ProductTrans.ProductCode=Products .ProductCode"

                ' The date test sits in the ON clause rather than in WHERE. A product that has
                ' rows only for other months still counts as unmatched and receives a row for this
                ' one.
                strSql = strSql & _
                            " and ProductTrans.MonthofStatistics='" & Format(MonthofStatistics, "yyyyMMdd") & "'"

                ' Products are limited to those whose CreationDate is no later than one month
                ' after MonthofStatistics. For example, a first-of-month MonthofStatistics admits
                ' products created up to and including the first of the following month.
                strSql = strSql & " where CreationDate<=DateAdd(m,1,'" & _
                                 Format(MonthofStatistics, "yyyyMMdd") & "')"

                strSql = strSql & _
                                " and ProductTrans.ProductCode  is null"

                Cmd = New SqlClient.SqlCommand
                With Cmd
                    .Connection = TempCon
                    If Not TempTrans Is Nothing Then
                        .Transaction = TempTrans
                    End If
                    .CommandText = strSql
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Throw ex
            End Try
        End Function
        ''' <summary>
        ''' Returns True when Products holds at least one row. The server-side IF EXISTS returns 1
        ''' or 0 as a single value. With Option Strict Off, ExecuteScalar's result converts
        ''' implicitly to Boolean, so 1 becomes True and 0 becomes False.
        ''' </summary>
        Public Shared Function IsProductExists(ByVal Con As IDbConnection) As Boolean
            Dim Status As Boolean = False
            Dim mstrSql As String
            Dim loCmnd As SqlClient.SqlCommand
            Try
                mstrSql = "if exists(select top 1 ProductCode "
                mstrSql = mstrSql & " from Products)"
                mstrSql = mstrSql & " select 1 as status "
                mstrSql = mstrSql & " else "
                mstrSql = mstrSql & " select 0 as status"
                loCmnd = New SqlClient.SqlCommand
                With loCmnd
                    .Connection = Con
                    .CommandText = mstrSql
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Status = loCmnd.ExecuteScalar()
            Catch ex As Exception
                Throw ex
            Finally
                ' The Finally disposes the command whether the query succeeded or its exception is
                ' being rethrown.
                loCmnd.Dispose()
            End Try
            Return Status
        End Function
        ''' <summary>
        ''' Reads TaxAmount for one product through a DataAdapter into a DataSet. If no product
        ''' matches, Rows(0) raises an index error. A NULL TaxAmount cannot convert to Double.
        ''' Callers must therefore pass an existing code whose tax amount is set.
        ''' </summary>
        Public Shared Function getTaxAmount(ByVal Con As IDbConnection, ByVal PCode As Integer) As Double
            Dim da As New SqlClient.SqlDataAdapter
            Dim mstrSql As String
            Dim loCmd As SqlClient.SqlCommand
            Dim ds As New DataSet
            Try
                mstrSql = "select TaxAmount from products where ProductCode="
                mstrSql = mstrSql & PCode
                loCmd = New SqlClient.SqlCommand
                With loCmd
                    .Connection = Con
                    .CommandText = mstrSql
                    .CommandType = CommandType.Text
                End With
                da.SelectCommand = loCmd
                ' Fill opens and closes Con itself only when Con is closed on entry; an already
                ' open connection is left open.
                da.Fill(ds)
            Catch ex As Exception
                Throw ex
            End Try
            ' This read sits outside the Try, so index and conversion errors from an empty or NULL
            ' result reach the caller directly instead of passing through the rethrow above.
            getTaxAmount = ds.Tables(0).Rows(0)(0)
            Return getTaxAmount
        End Function
    End Class
    ''' <summary>
    ''' Single-row loader for product attribute values using the same pattern as the classes above.
    ''' It adds no shared helpers.
    ''' </summary>
    <Serializable()> _
    Public Class ProductAttributeValue
        Inherits GenericProductAttributeValue

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
        End Sub

        ''' <summary>
        ''' Condition must match exactly one row. Zero matches raise
        ''' ProductAttributeValueNotFoundException, and two or more raise
        ''' ProductAttributeValueOverflowException after the first row has been copied.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
            Try
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ProductAttributeValueNotFoundException
                Throw ex
            Catch ex As ProductAttributeValueOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim sqlCmd As SqlClient.SqlCommand
                Dim mstrSql As String
                Dim sqlreader As SqlClient.SqlDataReader
                mstrSql = "SELECT * FROM " & Table & " WHERE " & Condition
                sqlCmd = New SqlClient.SqlCommand(mstrSql, Connection)
                sqlCmd.Transaction = Transaction
                sqlreader = sqlCmd.ExecuteReader

                ' If a second row exists, the fields already hold the first row when Overflow is
                ' thrown. Callers catching that exception must not trust the loaded values.
                If sqlreader.HasRows Then
                    sqlreader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlreader)
                    If sqlreader.Read Then
                        sqlreader.Close()
                        sqlCmd.Dispose()
                        Throw New ProductAttributeValueOverflowException(Condition)
                    Else
                        sqlreader.Close()
                        sqlCmd.Dispose()
                    End If
                Else
                    sqlreader.Close()
                    sqlCmd.Dispose()
                    Throw New ProductAttributeValueNotFoundException(Condition)
                End If

            Catch ex As ProductAttributeValueNotFoundException
                Throw ex
            Catch ex As ProductAttributeValueOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class
	''' <summary>
	''' Single-row loader for product drug records. Like the other loaders, it creates its own
	''' command and reader per load and never uses the Reader argument.
	''' </summary>
	<Serializable()> 
    Public Class ProductDrug
        Inherits GenericProductDrug

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
        End Sub

        ''' <summary>
        ''' Construction fails with ProductDrugNotFoundException or ProductDrugOverflowException
        ''' unless Condition selects exactly one row.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
            Try
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ProductDrugNotFoundException
                Throw ex
            Catch ex As ProductDrugOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim sqlCmd As SqlClient.SqlCommand
                Dim mstrSql As String
                Dim sqlreader As SqlClient.SqlDataReader
                mstrSql = "SELECT * FROM " & Table & " WHERE " & Condition
                sqlCmd = New SqlClient.SqlCommand(mstrSql, Connection)
                sqlCmd.Transaction = Transaction
                sqlreader = sqlCmd.ExecuteReader

                ' Outcome by row count: none throws NotFound, one leaves the reader exhausted and
                ' closed, and several throw Overflow.
                If sqlreader.HasRows Then
                    sqlreader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlreader)
                    If sqlreader.Read Then
                        sqlreader.Close()
                        sqlCmd.Dispose()
                        Throw New ProductDrugOverflowException(Condition)
                    Else
                        sqlreader.Close()
                        sqlCmd.Dispose()
                    End If
                Else
                    sqlreader.Close()
                    sqlCmd.Dispose()
                    Throw New ProductDrugNotFoundException(Condition)
                End If

            Catch ex As ProductDrugNotFoundException
                Throw ex
            Catch ex As ProductDrugOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class
	''' <summary>
	''' Single-row loader for product groups, identical in flow to the other Product loaders.
	''' </summary>
	<Serializable()> 
    Public Class ProductGroup
        Inherits GenericProductGroup

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
        End Sub

        ''' <summary>
        ''' The Condition text is placed after WHERE unchanged, so it must be valid SQL for the
        ''' inherited Table, with string literals already quoted.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
            Try
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ProductGroupNotFoundException
                Throw ex
            Catch ex As ProductGroupOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim sqlCmd As SqlClient.SqlCommand
                Dim mstrSql As String
                Dim sqlreader As SqlClient.SqlDataReader
                mstrSql = "SELECT * FROM " & Table & " WHERE " & Condition
                sqlCmd = New SqlClient.SqlCommand(mstrSql, Connection)
                sqlCmd.Transaction = Transaction
                sqlreader = sqlCmd.ExecuteReader

                ' The reader is closed and the command disposed on each of the three outcomes
                ' before control leaves, keeping the shared connection free.
                If sqlreader.HasRows Then
                    sqlreader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlreader)
                    If sqlreader.Read Then
                        sqlreader.Close()
                        sqlCmd.Dispose()
                        Throw New ProductGroupOverflowException(Condition)
                    Else
                        sqlreader.Close()
                        sqlCmd.Dispose()
                    End If
                Else
                    sqlreader.Close()
                    sqlCmd.Dispose()
                    Throw New ProductGroupNotFoundException(Condition)
                End If

            Catch ex As ProductGroupNotFoundException
                Throw ex
            Catch ex As ProductGroupOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
    End Class
	''' <summary>
	''' Single-row loader for product location links, with a shared bulk delete.
	''' </summary>
	<Serializable()> 
    Public Class ProductLocationLink
        Inherits GenericProductLocationLink

        Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
            MyBase.New(Connection, Transaction)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
        End Sub

        ''' <summary>
        ''' Loads the one link row matching Condition. Duplicates raise
        ''' ProductLocationLinkOverflowException, and no match raises
        ''' ProductLocationLinkNotFoundException.
        ''' </summary>
        Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
            MyBase.New(Condition, Connection, Transaction, IsLockRequired)
            ActionCommand = New SqlClient.SqlCommand
            ConnectionType = DBConnectionType.ClientConnection
            Try
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As ProductLocationLinkNotFoundException
                Throw ex
            Catch ex As ProductLocationLinkOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
            Try
                Dim sqlCmd As SqlClient.SqlCommand
                Dim mstrSql As String
                Dim sqlreader As SqlClient.SqlDataReader
                mstrSql = "SELECT * FROM " & Table & " WHERE " & Condition
                sqlCmd = New SqlClient.SqlCommand(mstrSql, Connection)
                sqlCmd.Transaction = Transaction
                sqlreader = sqlCmd.ExecuteReader

                ' Same none/one/many rule as the sibling loaders, with exceptions specific to this
                ' link type.
                If sqlreader.HasRows Then
                    sqlreader.Read()
                    MyBase.SetFieldValuesToFieldMembers(sqlreader)
                    If sqlreader.Read Then
                        sqlreader.Close()
                        sqlCmd.Dispose()
                        Throw New ProductLocationLinkOverflowException(Condition)
                    Else
                        sqlreader.Close()
                        sqlCmd.Dispose()
                    End If
                Else
                    sqlreader.Close()
                    sqlCmd.Dispose()
                    Throw New ProductLocationLinkNotFoundException(Condition)
                End If

            Catch ex As ProductLocationLinkNotFoundException
                Throw ex
            Catch ex As ProductLocationLinkOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Deletes all ProductLocationLink rows matching Condition. TempTrans is assigned without a
        ''' check, so passing Nothing runs the delete unenlisted, which works only when the
        ''' connection has no pending transaction. A Nothing or empty Condition leaves a dangling
        ''' WHERE that the server rejects.
        ''' </summary>
        Public Shared Sub DeleteAll(ByVal Tempcon As IDbConnection, ByVal TempTrans As IDbTransaction, ByVal Condition As String)
            Try
                Dim Cmd As SqlClient.SqlCommand
                Cmd = New SqlClient.SqlCommand
                With Cmd
                    .Connection = Tempcon
                    .Transaction = TempTrans
                    .CommandText = "Delete From ProductLocationLink where " & Condition
                    .CommandType = CommandType.Text
                    .CommandTimeout = 0
                End With
                Cmd.ExecuteNonQuery()
                Cmd.Dispose()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

    End Class
End Namespace
