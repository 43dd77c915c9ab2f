Imports Fennoren.Win.Shopaid
Imports Fennoren.Win.ShopaidExceptions
Imports System.Data.SqlClient
''' <summary>
''' Binds the generic product entity to SQL Server. The constructors put an SqlCommand in
''' ActionCommand and mark the connection type as MSSQL. The shared functions run their own queries
''' against the Products, Batches, MonthEndBatches and ProductTrans tables on a connection the
''' caller supplies.
''' </summary>
<Serializable()> _
Public Class Product
    Inherits GenericProduct
    ''' <summary>
    ''' Builds an empty entity and reads nothing from the database. The two assignments run after
    ''' MyBase.New, so they replace anything the base constructor left in ActionCommand or
    ''' ConnectionType.
    ''' </summary>
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
    End Sub
    ''' <summary>
    ''' Loads the entity at once from the row that Condition selects. The caller gets
    ''' ProductNotFoundException when no row matches and ProductOverflowException when more than one
    ''' row matches.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlCommand
        Me.ConnectionType = DBConnectionType.MSSQL
        Try
            ' Passes Nothing because the override ignores its parameter and opens its own reader
            ' from Table and Condition.
            SetFieldValuesToFieldMembers(Nothing)
        Catch eR1 As ProductNotFoundException
            Throw eR1
        Catch eR2 As ProductOverflowException
            Throw eR2
        Catch ei As Exception
            Throw ei
        End Try
    End Sub
    ''' <summary>
    ''' Runs the SELECT and hands the first row to the base class, which copies the columns into the
    ''' field members. It then tries to read a second row. A second row means Condition is not
    ''' unique, and the exception is raised after the fields were already filled from the first row.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Condition is raw WHERE text. For example, "ProductCode = 5" gives "SELECT * FROM
            ' <Table> WHERE ProductCode = 5". With IsLockRequired set, " WITH (UPDLOCK)" goes
            ' before WHERE, so SQL Server holds an update lock on the rows it reads until the
            ' enclosing transaction ends.
            Dim SqlStr As String = "SELECT * FROM " & Me.Table & If(Me.IsLockRequired, " WITH (UPDLOCK)", "") & " WHERE " & Me.Condition
            Dim Command As New SqlClient.SqlCommand(SqlStr, CType(Me.Connection, SqlClient.SqlConnection))
            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless that transaction is assigned, so the entity's Transaction is carried onto the
            ' command.
            Command.Transaction = CType(Me.Transaction, SqlClient.SqlTransaction)
            Dim Reader1 As SqlClient.SqlDataReader = Command.ExecuteReader()
            ' HasRows separates the no-match case from one or more matches before anything is
            ' read.
            If Reader1.HasRows Then
                Reader1.Read()
                MyBase.SetFieldValuesToFieldMembers(Reader1)
                ' Read returning True here means at least two rows matched.
                If Reader1.Read Then
                    Reader1.Close()
                    Command.Dispose()
                    Throw New ProductOverflowException(Me.Condition)
                End If
                ' The reader is closed on each path before leaving. Without multiple active result
                ' sets, an open reader blocks any further command on the same connection.
                Reader1.Close()
                Command.Dispose()
            Else
                Reader1.Close()
                Command.Dispose()
                Throw New ProductNotFoundException(Me.Condition)
            End If
        Catch eR1 As ProductNotFoundException
            Throw eR1
        Catch eR2 As ProductOverflowException
            Throw eR2
        Catch ei As Exception
            Throw ei
        End Try
    End Sub
    ''' <summary>
    ''' Returns the highest Batchcode that Batches holds for the product. For batches 3 and 7 it
    ''' returns 7. With no batches, MAX yields NULL, the IsDBNull test skips the assignment, and the
    ''' Integer default of 0 is returned. No transaction is set on this command.
    ''' </summary>
    Public Shared Function GetLastBatchCode(ByVal Productcode As Int64, ByVal TempCon As System.Data.IDbConnection) As Int64

        Dim TmpCmd As SqlCommand

        Try

            TmpCmd = New SqlCommand

            With TmpCmd
                .Connection = CType(TempCon, SqlConnection)
                .CommandText = "Select Max(Batchcode) from Batches" & _
                  " where Productcode = " & Productcode & ""
                .CommandType = CommandType.Text
                ' A CommandTimeout of 0 lets the query run without a time limit.
                .CommandTimeout = 0
            End With

            Dim TmpDr As SqlDataReader = TmpCmd.ExecuteReader()
            Dim TempBillno As Integer
            If TmpDr.Read Then
                If Not IsDBNull(TmpDr(0)) Then
                    TempBillno = CType(TmpDr(0), Integer)
                End If
            End If
            TmpDr.Close()
            Return TempBillno

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sums Stock over every batch of the product. For batch stocks 10, 5.5 and -2 it returns 13.5.
    ''' GROUP BY with HAVING on ProductCode yields exactly one row when the product has batches and
    ''' none otherwise, so an unknown product returns 0.
    ''' </summary>
    Public Shared Function GetTotalStock(ByVal Pcode As Int64, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing) As Double
        Dim TmpCmd As SqlCommand
        Dim Tempstock As Double
        Dim DRs As SqlDataReader
        Dim sqlstr As String
        Try
            sqlstr = "select sum(Stock) as Stock From Batches" & _
            " Group by ProductCode having ProductCode = " & Pcode
            TmpCmd = New SqlCommand

            With TmpCmd
                .Connection = TempCon
                ' The transaction is assigned only when one is given, so the command can run
                ' outside a transaction too.
                If TempTrans IsNot Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = sqlstr
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            DRs = TmpCmd.ExecuteReader()

            If DRs.Read Then
                If Not IsDBNull(DRs(0)) Then
                    ' DRs(0) is an Object, and the assignment converts it to Double implicitly.
                    Tempstock = DRs(0)
                End If
            End If
            DRs.Close()

            Return Tempstock
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same total as the other overload, but read from the MonthEndBatches snapshot of one month.
    ''' Format with "yyyyMM01" replaces the day with 01, so any date within a month selects the same
    ''' MonthofStatistics rows. A product absent from that month's snapshot returns 0.
    ''' </summary>
    Public Shared Function GetTotalStock(ByVal Pcode As Int64, ByVal MonOfStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Double
        Dim TmpCmd As SqlCommand
        Dim Tempstock As Double
        Dim DRs As SqlDataReader
        Dim sqlstr As String
        Try
            sqlstr = "select sum(Stock) as Stock From MonthEndBatches where MonthofStatistics ='" & _
                       Format(MonOfStatistics, "yyyyMM01") & "' Group by ProductCode having ProductCode = " & Pcode
            TmpCmd = New SqlCommand

            With TmpCmd
                .Connection = TempCon
                If TempTrans IsNot Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = sqlstr
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            DRs = TmpCmd.ExecuteReader()

            If DRs.Read Then
                If Not IsDBNull(DRs(0)) Then
                    Tempstock = DRs(0)
                End If
            End If
            DRs.Close()

            Return Tempstock
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the largest ProductCode in Products, or 0 when the table is empty. The UPDLOCK hint,
    ''' inside TempTrans, keeps update locks until that transaction ends. Another transaction asking
    ''' for the same lock waits until then.
    ''' </summary>
    Public Shared Function GetLastProductCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim TmpCmd As SqlCommand
        Dim TempPcode As Integer
        Dim DRs As SqlDataReader
        Try
            TmpCmd = New SqlCommand

            With TmpCmd
                .Connection = TempCon
                ' The transaction is assigned unconditionally here, unlike the
                ' optional-transaction functions.
                .Transaction = TempTrans
                .CommandText = "Select Max(Productcode) from Products with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            DRs = TmpCmd.ExecuteReader()

            If DRs.Read Then
                If Not IsDBNull(DRs(0)) Then
                    TempPcode = DRs(0)
                End If
            End If
            DRs.Close()

            Return TempPcode
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends one batch of two statements. The first inserts a ProductTrans row for
    ''' MonthofStatistics for each qualifying product. The second adds a ProductCode 0 row dated the
    ''' first of the month when ProductTrans has no row for MonthofStatistics. The function sets no
    ''' return value.
    ''' </summary>
    Public Shared Function CreateProductTrans(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing)
        Dim TmpCmd As SqlCommand

        Dim sqlstr As String = ""
        Try
            sqlstr = sqlstr & ""
            sqlstr = sqlstr & " Insert into ProductTrans (MonthofStatistics,ProductCode)"
            sqlstr = sqlstr & " Select '" & Format(MonthofStatistics, "yyyyMMdd") & "',ProductCode from Products "
            sqlstr = sqlstr & " inner Join"
            sqlstr = sqlstr & " ( "
            sqlstr = sqlstr & "   select Distinct ProductCode as PCode"
            sqlstr = sqlstr & "   from "
            sqlstr = sqlstr & "   ( "
            ' A product qualifies through any of three branches. The first catches products whose
            ' summed Stock or freestock over all batches is non-zero.
            sqlstr = sqlstr & "       select ProductCode from Batches group by ProductCode having (SUM(Stock) <> 0 or SUM(freestock)<>0) "
            sqlstr = sqlstr & "       union"
            ' The second catches any batch with positive Stock even when the totals net to zero.
            ' For example, batches of +5 and -5 sum to 0 but still qualify here.
            sqlstr = sqlstr & "       select ProductCode from Batches group by ProductCode having MAX(Stock)>0 "
            sqlstr = sqlstr & "       union "
            ' The third keeps products whose previous month's ProductTrans row still shows any
            ' non-zero pending or issued quantity. ISNULL treats missing values as 0.
            sqlstr = sqlstr & "       select ProductCode from Producttrans where "
            sqlstr = sqlstr & "       ( "
            sqlstr = sqlstr & "       isnull(SalesDcIssuedQuantity,0) <> 0 "
            sqlstr = sqlstr & "       or isnull(DcIssuedQuantity,0) <> 0 "
            sqlstr = sqlstr & "       or isnull(TemporaryStock,0) <> 0 "
            sqlstr = sqlstr & "       or isnull(StockIssued,0) <> 0 "
            sqlstr = sqlstr & "       or isnull(PendingPOQuantity,0) <> 0 "
            sqlstr = sqlstr & "       or isnull(PendingTransitQty,0) <> 0 "
            sqlstr = sqlstr & "       or isnull(FreeStockInHand,0) <> 0 "
            sqlstr = sqlstr & "       ) "
            ' dateadd(m,-1,...) moves back one calendar month from the given date, keeping the day
            ' where the month allows it.
            sqlstr = sqlstr & "       and MonthOfStatistics=dateadd(m,-1,'" & Format(MonthofStatistics, "yyyyMMdd") & "')"
            ' UNION and DISTINCT both collapse repeats, so a product matched by several branches
            ' is inserted only once.
            sqlstr = sqlstr & " ) A "
            sqlstr = sqlstr & " ) B On Products.ProductCode = B.PCode"
            ' Criteria is raw SQL text. It filters only the first insert, and can refer to
            ' Products columns or B.PCode.
            If Criteria IsNot Nothing Then sqlstr = sqlstr & " where " & Criteria
            ' This check runs after the insert in the same batch. It is true only when the insert
            ' added nothing and no row for that date existed beforehand.
            sqlstr = sqlstr & " If not exists (select * from Producttrans where MonthofStatistics='" & Format(MonthofStatistics, "yyyyMMdd") & "')"
            sqlstr = sqlstr & "  Begin "
            sqlstr = sqlstr & "     Insert into ProductTrans (MonthofStatistics,ProductCode) select '" & Format(MonthofStatistics, "yyyyMM01") & "',0 "
            sqlstr = sqlstr & "  End"
            TmpCmd = New SqlCommand

            With TmpCmd
                .Connection = TempCon
                If TempTrans IsNot Nothing Then .Transaction = TempTrans
                .CommandText = sqlstr

                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            TmpCmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inserts a ProductTrans row for MonthofStatistics for every product created no later than one
    ''' month after that date. The left join with "ProductTrans.ProductCode is null" skips products
    ''' that already have a row for the date, so a second run inserts nothing new.
    ''' </summary>
    Public Shared Function CreateSpecificProductTrans(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim TmpCmd As SqlCommand

        Dim sqlstr As String
        Try

            sqlstr = "Insert into ProductTrans (MonthofStatistics,ProductCode) "
            sqlstr = sqlstr & " Select '" & Format(MonthofStatistics, "yyyyMMdd") & "',"
            sqlstr = sqlstr & " Products.ProductCode"
            sqlstr = sqlstr & " from Products"
            sqlstr = sqlstr & " left outer join ProductTrans"
            sqlstr = sqlstr & " on ProductTrans.ProductCode=Products .ProductCode"
            sqlstr = sqlstr & " and ProductTrans.MonthofStatistics='" & Format(MonthofStatistics, "yyyyMMdd") & "'"
            ' For a MonthofStatistics on day 1 of month M, this includes products created up to
            ' day 1 of month M+1.
            sqlstr = sqlstr & " where CreationDate<=DateAdd(m,1,'" & Format(MonthofStatistics, "yyyyMMdd") & "')"
            sqlstr = sqlstr & " and ProductTrans.ProductCode  is null"

            TmpCmd = New SqlCommand

            With TmpCmd
                .Connection = TempCon
                If TempTrans IsNot Nothing Then .Transaction = TempTrans
                .CommandText = sqlstr

                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With

            TmpCmd.ExecuteNonQuery()

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Reports whether Products holds at least one row. The batch returns 1 or 0, and
    ''' ExecuteScalar's integer converts to True or False.
    ''' </summary>
    Public Shared Function IsProductExists(ByVal Con As System.Data.IDbConnection) As Boolean
        Dim CheckCmd As SqlCommand
        Dim Result As Boolean = False
        Try
            Dim Sqlstr As String
            Sqlstr = "if exists(select top 1 ProductCode "
            Sqlstr = Sqlstr & " from Products)"
            Sqlstr = Sqlstr & " select 1 as status "
            Sqlstr = Sqlstr & " else "
            Sqlstr = Sqlstr & " select 0 as status"

            CheckCmd = New SqlCommand

            With CheckCmd
                .Connection = Con
                .CommandText = Sqlstr
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Result = CheckCmd.ExecuteScalar()
        Catch ex As Exception
            Throw ex
        Finally
            ' Finally disposes the command whether the query succeeded or threw.
            CheckCmd.Dispose()
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Reads TaxAmount for one product into a DataSet and returns it as Double. An unknown product
    ''' or a NULL TaxAmount returns 0.
    ''' </summary>
    Public Shared Function getTaxAmount(ByVal Con As IDbConnection, ByVal PCode As Integer) As Double
        Dim Dad As New SqlClient.SqlDataAdapter
        Dim Dcom As SqlClient.SqlCommand
        Dim Ds As New DataSet
        Dim strQry As String
        Dim Tax As Double
        Try
            strQry = "select TaxAmount from products where ProductCode=" & PCode
            Dcom = New SqlClient.SqlCommand
            With Dcom
                .Connection = Con
                .CommandText = strQry
                .CommandType = CommandType.Text
            End With
            Dad.SelectCommand = Dcom
            ' Fill opens the connection itself when it is closed and closes it again afterwards,
            ' so this works on an open or a closed connection.
            Dad.Fill(Ds)
        Catch ex As Exception
            Throw (ex)
        End Try
        ' AndAlso stops before Rows(0) is touched when the table came back empty.
        If Ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(Ds.Tables(0).Rows(0).Item(0)) Then
            Tax = CDbl(Ds.Tables(0).Rows(0).Item(0))
        End If
        Return Tax
    End Function
End Class
