Namespace Data4Sql
''' <summary>
''' Database-backed batch record. The instance side loads exactly one Batches row by a condition and
''' computes its stock and free-stock values in memory. The shared side runs set-based SQL over
''' Batches, Products and Tax for free-stock changes, month-end snapshots, pruning, value
''' recalculation and XML lookups.
''' </summary>
<Serializable()> _
Public Class Batch
    Inherits Fennoren.DShopaid.Data.GenericBatch
    ''' <summary>
    ''' Only prepares the base state and a SQL command object. No row is read here, so the field
    ''' members hold whatever the base constructor leaves until another load fills them.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.new(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
    End Sub
    ''' <summary>
    ''' Connection, Transaction, Condition and IsLockRequired go to the base first, because the
    ''' SELECT built in SetFieldValuesToFieldMembers reads them back from there.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New System.Data.SqlClient.SqlCommand
        ' Only this overload marks the connection type as SQL. The first constructor leaves
        ' ConnectionType as the base sets it.
        Me.ConnectionType = DShopaid.Data.DBConnectionType.SQL
        Try
            ' Nothing is passed because the override ignores its argument and opens its own
            ' reader. Any failure, including no matching row or several matching rows, escapes the
            ' constructor, so no half-loaded Batch is returned.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex1 As Fennoren.DShopaid.Data.BatchNotFoundException
            Throw ex1
        Catch ex2 As Fennoren.DShopaid.Data.BatchOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try

    End Sub

    ''' <summary>
    ''' Selects from the base's Table with the raw Condition text. It requires exactly one matching
    ''' row: zero rows raise BatchNotFoundException and two or more raise BatchOverflowException,
    ''' and in both cases the reader and command are closed first.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader)
        Try
            Dim Command As SqlClient.SqlCommand
            Dim CommandText As String
            If IsLockRequired Then
                ' With UPDLOCK, SQL Server keeps an update lock on the matched row until the
                ' enclosing transaction ends. That lets a caller read and later change the batch
                ' without another writer slipping in between.
                CommandText = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                CommandText = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            ' The DirectCasts require the base's Connection to be a SqlConnection and Transaction
            ' to be a SqlTransaction or Nothing; any other provider type throws
            ' InvalidCastException here.
            Command = New SqlClient.SqlCommand(CommandText, DirectCast(Connection, SqlClient.SqlConnection))
            Command.Transaction = DirectCast(Transaction, SqlClient.SqlTransaction)
            Dim Rdr As SqlClient.SqlDataReader
            Rdr = Command.ExecuteReader()
            ' HasRows is checked before Read so the empty case can be reported as
            ' BatchNotFoundException rather than letting the base map a reader that has no current
            ' row.
            If Rdr.HasRows Then
                Rdr.Read()
                MyBase.SetFieldValuesToFieldMembers(Rdr)
                ' A second successful Read means the condition matched more than one row. The
                ' first row has already been mapped into the fields by then, but the exception
                ' still rejects the whole load.
                If Rdr.Read Then
                    Rdr.Close()
                    Command.Dispose()
                    Throw New Fennoren.DShopaid.Data.BatchOverflowException(Condition)
                End If
                Rdr.Close()
                Command.Dispose()
            Else
                Rdr.Close()
                Command.Dispose()
                Throw New Fennoren.DShopaid.Data.BatchNotFoundException(Condition)
            End If
        Catch ex1 As Fennoren.DShopaid.Data.BatchNotFoundException
            Throw ex1
        Catch ex2 As Fennoren.DShopaid.Data.BatchOverflowException
            Throw ex2
        Catch ex3 As Exception
            Throw ex3
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes the ten gross/tax/net stock values from this object's current Stock, prices and
    ''' units, then refreshes the free-stock values. It only sets properties; nothing in this method
    ''' writes them back to the database.
    ''' </summary>
    Public Sub UpdateStockValue(ByVal ItemcostPercentage As Double)

        Try
            Dim BatchCode As Integer = Me.BatchCode
            Dim Tax As Fennoren.DShopaid.Data4Sql.Tax
            ' PurchaseUnit divides every cost and purchase figure below, so zero is replaced with
            ' 1. The property itself is changed, not just a local copy.
            If PurchaseUnit = 0.0 Then
                PurchaseUnit = 1.0
            End If
            ' All results are cleared first so a branch that assigns nothing, such as no usable
            ' price, leaves 0 rather than an earlier value.
            GrsStkValueatCost = 0.0
            TaxStkValueatCost = 0.0
            NetStkValueatCost = 0.0
            CSTStkValue = 0.0
            GrsStkValueatSale = 0.0
            TaxStkValueatSale = 0.0
            NetStkValueatSale = 0.0
            GrsStkValueatPurchase = 0.0
            TaxStkValueatPurchase = 0.0
            NetStkValueatPurchase = 0.0

            'Grs stock value based on cost--Start
            If ItemCost > 0.0 Then
                ' Cost basis falls back in order: ItemCost, then PurchasePrice, then a percentage
                ' of SalePrice. Example: Stock 10, ItemCost 0, PurchasePrice 0, SalePrice 50,
                ' ItemcostPercentage 80, PurchaseUnit 1 gives 10 × (50 × 80 / 100 / 1) = 400. If
                ' none of the three is positive the value stays 0.
                GrsStkValueatCost = (Stock * ItemCost) / PurchaseUnit
            ElseIf (ItemCost <= 0.0) And (PurchasePrice > 0.0) Then
                GrsStkValueatCost = (Stock * PurchasePrice) / PurchaseUnit
            ElseIf (ItemCost <= 0.0) And (PurchasePrice = 0.0) And (SalePrice > 0.0) Then
                GrsStkValueatCost = Stock * ((SalePrice * ItemcostPercentage / 100.0) / PurchaseUnit)
            End If
            ' Looks up the tax row by the batch's purchase tax code. A TaxNotFoundException from
            ' this lookup is rethrown by the handler at the end.
            Tax = New Data4Sql.Tax("TaxCode = " & PurchaseTaxCode, Connection, Transaction, False)

            ' When both rates apply, central tax is charged on the gross and local tax on gross
            ' plus central tax. Example: gross 400, central 2, local 4 gives 400 × 0.02 = 8, plus
            ' 408 × 0.04 = 16.32, so the tax is 24.32 and the net is 424.32.
            If (Tax.Localsalestax > 0.0 And Tax.Centralsalestax > 0.0) Then
                TaxStkValueatCost = (GrsStkValueatCost * (Tax.Centralsalestax / 100)) + ((GrsStkValueatCost + (GrsStkValueatCost * (Tax.Centralsalestax / 100))) * (Tax.Localsalestax / 100))
            ElseIf (Tax.Localsalestax > 0.0) Then
                TaxStkValueatCost = GrsStkValueatCost * (Tax.Localsalestax / 100)
            ElseIf (Tax.Centralsalestax > 0.0) Then
                TaxStkValueatCost = GrsStkValueatCost * (Tax.Centralsalestax / 100)
            ElseIf (Tax.Taxonmrp > 0.0) Then
                ' Tax on MRP is used only when neither sales tax rate is positive. It is based on
                ' Stock × MRP per purchase unit rather than on the gross value.
                TaxStkValueatCost = Stock * (MRP / PurchaseUnit) * (Tax.Taxonmrp / 100)
            End If

            ' The central tax portion is also kept alone in CSTStkValue. With the numbers above it
            ' would be 8, whether or not local tax also applies.
            If Tax.Centralsalestax > 0.0 Then
                CSTStkValue = GrsStkValueatCost * (Tax.Centralsalestax / 100)
            End If
            NetStkValueatCost = GrsStkValueatCost + TaxStkValueatCost
            'Grs stock value based on cost--End

            'Grs stock value based on Saleprice --Start
            GrsStkValueatSale = (SalePrice * Stock) / SaleUnit
            ' The sale-based gross on the line above divides by SaleUnit, which this method does
            ' not guard as it does PurchaseUnit. This tax chain reuses the Tax fetched for
            ' PurchaseTaxCode and the same four-way rule as the cost basis.
            If (Tax.Localsalestax > 0.0 And Tax.Centralsalestax > 0.0) Then
                TaxStkValueatSale = (GrsStkValueatSale * (Tax.Centralsalestax / 100)) + ((GrsStkValueatSale + (GrsStkValueatSale * (Tax.Centralsalestax / 100))) * (Tax.Localsalestax / 100))
            ElseIf (Tax.Localsalestax > 0.0) Then
                TaxStkValueatSale = GrsStkValueatSale * (Tax.Localsalestax / 100)
            ElseIf (Tax.Centralsalestax > 0.0) Then
                TaxStkValueatSale = GrsStkValueatSale * (Tax.Centralsalestax / 100)
            ElseIf (Tax.Taxonmrp > 0.0) Then
                TaxStkValueatSale = Stock * (MRP / PurchaseUnit) * (Tax.Taxonmrp / 100)
            End If
            NetStkValueatSale = GrsStkValueatSale + TaxStkValueatSale
            'Grs stock value based on Saleprice --End

            'Grs stock value based on purchaseprice --Start
            If PurchasePrice > 0.0 Then
                ' Unlike the cost basis, the purchase-price value has no fallback. A PurchasePrice
                ' of 0 leaves GrsStkValueatPurchase at the 0 set earlier, so its tax is 0 unless
                ' the MRP branch applies.
                GrsStkValueatPurchase = (Stock * PurchasePrice) / PurchaseUnit
            End If
            ' Fetches the same tax code a second time, so the purchase-based figures use the same
            ' rates as the cost- and sale-based ones.
            Tax = New Data4Sql.Tax("TaxCode = " & PurchaseTaxCode, Connection, Transaction, False)

            If (Tax.Localsalestax > 0.0 And Tax.Centralsalestax > 0.0) Then
                TaxStkValueatPurchase = (GrsStkValueatPurchase * (Tax.Centralsalestax / 100)) + ((GrsStkValueatPurchase + (GrsStkValueatPurchase * (Tax.Centralsalestax / 100))) * (Tax.Localsalestax / 100))
            ElseIf (Tax.Localsalestax > 0.0) Then
                TaxStkValueatPurchase = GrsStkValueatPurchase * (Tax.Localsalestax / 100)
            ElseIf (Tax.Centralsalestax > 0.0) Then
                TaxStkValueatPurchase = GrsStkValueatPurchase * (Tax.Centralsalestax / 100)
            ElseIf (Tax.Taxonmrp > 0.0) Then
                TaxStkValueatPurchase = Stock * (MRP / PurchaseUnit) * (Tax.Taxonmrp / 100)
            End If
            NetStkValueatPurchase = GrsStkValueatPurchase + TaxStkValueatPurchase
            ' Resolves to the private instance overload below, which takes only the percentage,
            ' not the shared one of the same name that takes a batch code and connection.
            Me.UpdateFreestockValue(ItemcostPercentage)
        Catch ex1 As Fennoren.DShopaid.Data.TaxNotFoundException
            Throw ex1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Computes free-stock value and tax at cost, sale price and purchase price from the in-memory
    ''' fields, using the same fallback and tax rules as UpdateStockValue.
    ''' </summary>
    Private Sub UpdateFreestockValue(ByVal itemcostpercentage As Double)
        Try
            Dim Tax As Tax
            ' Only the two cost-based free-stock fields are cleared. The sale- and purchase-based
            ' free-stock fields are written only inside the FreeStock > 0 branch.
            FreeStockTaxatCost = 0.0
            FreeStockValueatCost = 0.0
            ' With no free stock, the tax lookup is skipped entirely, so a missing tax code cannot
            ' fail this method in that case.
            If FreeStock > 0.0 Then
                'Value of Free stock based on Item Cost,Purchase Price.....Start
                If ItemCost > 0.0 Then
                    FreeStockValueatCost = (FreeStock * ItemCost) / PurchaseUnit
                ElseIf (ItemCost <= 0.0) And (PurchasePrice > 0.0) Then
                    FreeStockValueatCost = (FreeStock * PurchasePrice) / PurchaseUnit
                ElseIf (ItemCost <= 0.0) And (PurchasePrice = 0.0) And (SalePrice > 0.0) Then
                    ' Same fallback as the main stock value. Example: FreeStock 5, no ItemCost or
                    ' PurchasePrice, SalePrice 40, percentage 75, PurchaseUnit 1 gives 5 × (40 ×
                    ' 75 / 100) = 150.
                    FreeStockValueatCost = FreeStock * ((SalePrice * itemcostpercentage / 100.0) / PurchaseUnit)
                End If
                'Value of Free stock based on Item Cost,Purchase Price.....End

                'Value of Free stock based on Saleprice
                FreeStockValueatSaleprice = (SalePrice * FreeStock) / SaleUnit

                'Value of Free stock based on Purchase price
                If PurchasePrice > 0.0 Then
                    ' When PurchasePrice is 0 this field is not assigned, so it keeps its earlier
                    ' value and the purchase-price tax below is computed from that value.
                    FreeStockValueatPurchaseprice = (FreeStock * PurchasePrice) / PurchaseUnit
                End If

                'Tax on Free Stock
                Tax = New Data4Sql.Tax("TaxCode = " & PurchaseTaxCode, Connection, Transaction, False)
                ' Each branch sets all three free-stock taxes together with the same rate rule,
                ' compounding local tax on top of central tax when both are positive.
                If (Tax.Localsalestax > 0.0 And Tax.Centralsalestax > 0.0) Then
                    FreeStockTaxatCost = (FreeStockValueatCost * (Tax.Centralsalestax / 100)) + ((FreeStockValueatCost + (FreeStockValueatCost * (Tax.Centralsalestax / 100))) * (Tax.Localsalestax / 100))

                    FreeStockTaxatPurchaseprice = (FreeStockValueatPurchaseprice * (Tax.Centralsalestax / 100)) + ((FreeStockValueatPurchaseprice + (FreeStockValueatPurchaseprice * (Tax.Centralsalestax / 100))) * (Tax.Localsalestax / 100))

                    FreeStockTaxatSalePrice = (FreeStockValueatSaleprice * (Tax.Centralsalestax / 100)) + ((FreeStockValueatSaleprice + (FreeStockValueatSaleprice * (Tax.Centralsalestax / 100))) * (Tax.Localsalestax / 100))
                ElseIf (Tax.Localsalestax > 0.0) Then
                    FreeStockTaxatCost = FreeStockValueatCost * (Tax.Localsalestax / 100.0)
                    FreeStockTaxatPurchaseprice = FreeStockValueatPurchaseprice * (Tax.Localsalestax / 100.0)
                    FreeStockTaxatSalePrice = FreeStockValueatSaleprice * (Tax.Localsalestax / 100.0)
                ElseIf (Tax.Centralsalestax > 0.0) Then
                    FreeStockTaxatCost = FreeStockValueatCost * (Tax.Centralsalestax / 100.0)
                    FreeStockTaxatPurchaseprice = FreeStockValueatPurchaseprice * (Tax.Centralsalestax / 100.0)
                    FreeStockTaxatSalePrice = FreeStockValueatSaleprice * (Tax.Centralsalestax / 100.0)
                ElseIf (Tax.Taxonmrp > 0.0) Then
                    ' With the MRP rule, all three free-stock taxes come out identical, because
                    ' they depend only on FreeStock, MRP and PurchaseUnit and not on the chosen
                    ' price basis.
                    FreeStockTaxatCost = FreeStock * (MRP / PurchaseUnit) * (Tax.Taxonmrp / 100)
                    FreeStockTaxatPurchaseprice = FreeStock * (MRP / PurchaseUnit) * (Tax.Taxonmrp / 100)
                    FreeStockTaxatSalePrice = FreeStock * (MRP / PurchaseUnit) * (Tax.Taxonmrp / 100)
                End If
            End If
        Catch ex1 As Fennoren.DShopaid.Data.TaxNotFoundException
            Throw ex1
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Runs the dsp_ReduceBatchFreeStock stored procedure inside the caller's connection and
    ''' optional transaction. The procedure's single scalar result is converted to Boolean on
    ''' return.
    ''' </summary>
    Public Shared Function ReduceFreeStock(ByVal MonthOfStatistics As Date, ByVal BillNumber As String, ByVal BillDate As Date, ByVal ProducCode As Integer, ByVal FreeStock As Double, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim Command As SqlClient.SqlCommand
        Dim Prm As SqlClient.SqlParameter
        Try
            Command = New SqlClient.SqlCommand
            Command.Connection = DirectCast(TempCon, SqlClient.SqlConnection)
            If Not TempTrans Is Nothing Then
                Command.Transaction = DirectCast(TempTrans, SqlClient.SqlTransaction)
            End If
            Command.CommandType = CommandType.StoredProcedure
            Command.CommandText = "dsp_ReduceBatchFreeStock"
            Prm = New SqlClient.SqlParameter("@MonthOfStatistics", MonthOfStatistics)
            Command.Parameters.Add(Prm)
            Prm = New SqlClient.SqlParameter("@BillNumber", BillNumber)
            Command.Parameters.Add(Prm)
            Prm = New SqlClient.SqlParameter("@BillDate", BillDate)
            Command.Parameters.Add(Prm)
            ' @BillStatistics is the bill date formatted as a string with the day forced to 01, so
            ' every bill in the same month sends the same month key.
            Prm = New SqlClient.SqlParameter("@BillStatistics", Format(BillDate, "MM/01/yy"))
            Command.Parameters.Add(Prm)
            Prm = New SqlClient.SqlParameter("@PCode", ProducCode)
            Command.Parameters.Add(Prm)
            Prm = New SqlClient.SqlParameter("@FreeStock", FreeStock)
            Command.Parameters.Add(Prm)
            ' ExecuteScalar returns the first column of the first row. A DBNull or missing result
            ' would fail the implicit Boolean conversion, and the exception propagates after
            ' Finally disposes the command.
            Return Command.ExecuteScalar
        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Runs dsp_AddBatchFreeStock for one bill, identified by number and date, and returns its
    ''' scalar result as Boolean, in the same way as ReduceFreeStock.
    ''' </summary>
    Public Shared Function AddFreeStock(ByVal BillNumber As String, ByVal BillDate As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing) As Boolean
        Dim Prm As SqlClient.SqlParameter
        Dim Command As SqlClient.SqlCommand
        Try
            Command = New SqlClient.SqlCommand
            Command.Connection = DirectCast(TempCon, SqlClient.SqlConnection)
            If Not TempTrans Is Nothing Then
                Command.Transaction = DirectCast(TempTrans, SqlClient.SqlTransaction)
            End If
            Command.CommandType = CommandType.StoredProcedure
            Command.CommandText = "dsp_AddBatchFreeStock"
            Prm = New SqlClient.SqlParameter("@BNumber", BillNumber)
            Command.Parameters.Add(Prm)
            Prm = New SqlClient.SqlParameter("@BillDate", BillDate)
            Command.Parameters.Add(Prm)
            ' Unlike ReduceFreeStock, no month parameters are sent; only the bill number, as
            ' @BNumber, and the bill date.
            Return Command.ExecuteScalar
        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
        End Try


    End Function
    ''' <summary>
    ''' Copies every current Batches row into MonthEndBatches, prefixed with a MonthofStatistics
    ''' column. An optional Criteria limits the copy to products that match a condition on Products.
    ''' </summary>
    Public Shared Sub CreateMonthEndBatch(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing, Optional ByVal Criteria As String = Nothing)
        Dim Command As SqlClient.SqlCommand
        Dim CommandText As String
        Try
            CommandText = "insert into MonthEndBatches"
            ' The stored month is one month before the argument, on the same day, for example a
            ' value in March is stored as the same day in February. Batches.* must line up column
            ' for column with the rest of MonthEndBatches.
            CommandText = CommandText & " select dateadd(m,-1,'" & Format(MonthofStatistics, "MM/dd/yy") & "')as MonthofStatistics,Batches.* from Batches"
            If Not Criteria Is Nothing Then
                ' Criteria is raw SQL placed after "where" in a subquery on Products, so it must
                ' be a complete boolean expression over Products columns.
                CommandText = CommandText & " where ProductCode in (Select ProductCode from Products where " & Criteria & " )"
            End If
            Command = New SqlClient.SqlCommand
            With Command
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = CommandText
                .CommandType = CommandType.Text
                ' A timeout of 0 lets the command run without a time limit, because it copies the
                ' whole table.
                .CommandTimeout = 0
            End With
            Command.ExecuteNonQuery()
            Command.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Deletes every batch outside a union of four keep-lists. The result is that each product
    ''' keeps its stocked batches, or its newest batch if none is stocked, plus batches referenced
    ''' by certain sales and the overall newest batch.
    ''' </summary>
    Public Shared Sub RetainBatch(ByVal MonthofStatistics As Date, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Command As SqlClient.SqlCommand
        Dim CommandText As String
        Try
            CommandText = "Delete from Batches where Batchcode not in" & vbNewLine
            CommandText = CommandText & " (select BatchCode from" & vbNewLine
            CommandText = CommandText & " (--DcBatchCode" & vbNewLine
            CommandText = CommandText & " select ProductCode,BatchCode" & vbNewLine
            CommandText = CommandText & " from SaleInformation " & vbNewLine
            CommandText = CommandText & " inner join ProductSaleInformation" & vbNewLine
            CommandText = CommandText & " on ProductSaleInformation.BillNumber=SaleInformation.BillNumber" & vbNewLine
            CommandText = CommandText & " and ProductSaleInformation.TransactionDate=SaleInformation.BillDate" & vbNewLine
            ' Keeps batches used on sale lines whose series id is 17 and whose sale header has a
            ' non-empty Referencenumber. The join matches line to header on bill number and date.
            CommandText = CommandText & " and ProductSaleInformation.SeriesTransId=17" & vbNewLine
            CommandText = CommandText & " where isnull(Referencenumber,'')<>''" & vbNewLine
            CommandText = CommandText & " union" & vbNewLine
            CommandText = CommandText & " --MaxBatchCode" & vbNewLine
            ' Keeps the highest BatchCode in the whole table, so the newest code is never removed
            ' even if it has no stock.
            CommandText = CommandText & " select null as ProductCode,max(BatchCode) as BatchCode from Batches" & vbNewLine
            CommandText = CommandText & " union" & vbNewLine
            CommandText = CommandText & " --Batches with Stock" & vbNewLine
            CommandText = CommandText & " select ProductCode,BatchCode" & vbNewLine
            CommandText = CommandText & " from Batches" & vbNewLine
            ' Any batch with positive stock is always kept.
            CommandText = CommandText & " where(Stock > 0)" & vbNewLine
            CommandText = CommandText & " union" & vbNewLine
            CommandText = CommandText & " --Retain Only batch" & vbNewLine
            ' For products with no stocked batch at all, keeps the newest one, so no product that
            ' had batches ends up with none.
            CommandText = CommandText & " select ProductCode,Max(BatchCode) " & vbNewLine
            CommandText = CommandText & " from Batches" & vbNewLine
            CommandText = CommandText & " where batches.ProductCode not in(select ProductCode" & vbNewLine
            CommandText = CommandText & " from Batches where Stock>0)" & vbNewLine
            CommandText = CommandText & " group by ProductCode)x)"
            Command = New SqlClient.SqlCommand
            With Command
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandText = CommandText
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
    ''' Returns the highest BatchCode, or 0 when Batches is empty or the maximum is NULL. The
    ''' UPDLOCK hint, within the caller's transaction, stops another transaction from taking the
    ''' same maximum before this one finishes.
    ''' </summary>
    Public Shared Function GetLastBatchCode(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As Long
        Dim Command As SqlClient.SqlCommand
        Dim LastCode As Integer
        Dim Reader As SqlClient.SqlDataReader
        Try
            Command = New SqlClient.SqlCommand
            With Command
                .Connection = TempCon
                .Transaction = TempTrans
                .CommandText = "Select Max(Batchcode) from Batches with (updlock)"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Reader = Command.ExecuteReader
            If Reader.Read Then
                ' LastCode starts at 0, and the DBNull check keeps that 0 when the table has no
                ' rows.
                If Not IsDBNull(Reader.Item(0)) Then
                    LastCode = Reader.Item(0)
                End If
            End If
            Reader.Close()
            ' The value is held in an Integer and widened to Long on return, so codes beyond the
            ' Integer range would fail at the assignment above.
            GetLastBatchCode = LastCode
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Finds existing batches for a product and location whose description, sale price and MRP
    ''' match. ItemCost, FSF, expiry date and supplier are compared only when their Opt flag is set.
    ''' Rows come back newest first in a DataSet.
    ''' </summary>
    Public Shared Function GetMatchedBatch(ByVal PCode As Long, ByVal Location As Integer, ByVal BatchDescription As String, ByVal SalePrice As Double, ByVal MRP As Double, ByVal ItemCost As Double, ByVal ExpiryDate As String, ByVal FSF As Double, ByVal Supplier As String, ByVal OptItemCost As Boolean, ByVal optExpiryDate As Boolean, ByVal OptFSF As Boolean, ByVal OptSupplier As Boolean, ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction) As DataSet
        Dim CommandText As String
        Dim Command As SqlClient.SqlCommand
        Dim Adapter As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Try
            CommandText = "Select * from Batches "
            ' Product code and location are written into the SQL as numbers. The text fields below
            ' are passed as parameters instead.
            CommandText &= " where Batches.ProductCode=" & PCode
            CommandText &= " and Batches.LocationId=" & Location
            CommandText &= " and isnull(Batches.BatchDescription,'')=@BatchDescription"
            ' Prices are written as quoted literals and compared with NULL treated as 0, so a
            ' batch with no price matches an argument of 0.
            CommandText &= " and isnull(SalePrice,0)='" & SalePrice & "'"
            CommandText &= " and isnull(MRP,0)='" & MRP & "'"
            If OptItemCost Then
                CommandText &= " and isnull(ItemCost,0)='" & ItemCost & "'"
            End If
            If OptFSF Then
                CommandText = CommandText & " and isnull(FSF,0)=" & "'" & FSF & "'"
            End If
            ' The @ExpiryDate and @Supplier placeholders are added only under the same flags as
            ' their parameters below. The two checks must stay in step or SQL Server reports an
            ' undeclared or unused parameter.
            If optExpiryDate Then
                CommandText &= " and isnull(ExpiryDate,'')=@ExpiryDate"
            End If
            If OptSupplier Then
                CommandText &= " and isnull(SupplierCode,'')=@Supplier"
            End If
            ' Descending BatchCode puts the most recently created matching batch in the first row.
            CommandText &= " Order by Batches.BatchCode desc"
            Command = New SqlClient.SqlCommand
            Command.Connection = DirectCast(TempCon, SqlClient.SqlConnection)
            Command.Transaction = DirectCast(TempTrans, SqlClient.SqlTransaction)
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            Command.CommandText = CommandText
            ' Concatenating with an empty string turns a Nothing argument into an empty string,
            ' which is what isnull(...,'') produces for a NULL column.
            Command.Parameters.AddWithValue("@BatchDescription", "" & BatchDescription)
            If optExpiryDate Then
                Command.Parameters.AddWithValue("@ExpiryDate", "" & ExpiryDate)
            End If
            If OptSupplier Then
                Command.Parameters.AddWithValue("@Supplier", "" & Supplier)
            End If
            Adapter = New SqlClient.SqlDataAdapter
            Adapter.SelectCommand = Command
            ds = New DataSet
            Adapter.Fill(ds)
            Return ds
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns True when at least one batch has positive stock. It runs on the given connection
    ''' without a transaction.
    ''' </summary>
    Public Shared Function CheckStockAvailable(ByVal TempCon As IDbConnection) As Boolean
        Dim Command As SqlClient.SqlCommand
        Dim Reader As SqlClient.SqlDataReader
        Try
            Command = New SqlClient.SqlCommand
            With Command
                .Connection = TempCon
                .CommandText = "Select Count(BatchCode) from Batches Where Stock>0"
                .CommandType = CommandType.Text
                .CommandTimeout = 0
            End With
            Reader = Command.ExecuteReader
            If Reader.Read Then
                ' COUNT never returns NULL, so this branch is not expected to run. If Read
                ' returned no row the function would fall through and return False by default.
                If IsDBNull(Reader.Item(0)) Then
                    CheckStockAvailable = False
                ElseIf Reader.Item(0) = 0 Then
                    CheckStockAvailable = False
                Else
                    CheckStockAvailable = True
                End If
            End If
            Reader.Close()
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Database counterpart of the instance UpdateStockValue for one batch. It writes the same
    ''' gross, tax and net columns with UPDATE statements that run one after another on one command,
    ''' then refreshes the free-stock columns.
    ''' </summary>
    Public Shared Function UpdateStockValue(ByVal Batchcode As Long, ByVal ItemcostPercentage As Double, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Command As SqlClient.SqlCommand
        Dim CommandText As String
        Try
            Command = New SqlClient.SqlCommand
            With Command
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                ' The two unit updates run before any value is computed, because every later
                ' formula divides by PurchaseUnit or SaleUnit.
                CommandText = " Update Batches Set PurchaseUnit=1 where PurchaseUnit is null or PurchaseUnit=0 and BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()
                CommandText = " Update Batches Set SaleUnit=1 where saleUnit is null or SaleUnit=0 and BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()
                ' Resets the ten value columns to 0 so that a CASE falling to its else branch, or
                ' a skipped step, leaves 0 rather than a stale value.
                CommandText = " Update Batches Set GrsStkValueatCost=0,NetStkValueatCost=0,TaxStkValueatCost=0,CSTStkValue=0,"
                CommandText = CommandText & " GrsStkValueatSale=0,NetStkValueatSale=0,TaxStkValueatSale=0,"
                CommandText = CommandText & " GrsStkValueatPurchase=0,NetStkValueatPurchase=0,TaxStkValueatPurchase=0"
                CommandText = CommandText & "  where BatchCode=" & Batchcode
                .CommandText = CommandText
                .ExecuteNonQuery()

                ' Same fallback order as the in-memory method. A NULL ItemCost is treated like a
                ' non-positive one, and with no usable price the else branch writes 0.
                CommandText = " Update Batches Set GrsStkValueatCost= "
                CommandText = CommandText & " (case when ItemCost>0 then (Stock*ItemCost)/PurchaseUnit"
                CommandText = CommandText & " when (ItemCost<=0 or ItemCost is null) and isnull(PurchasePrice,0)>0 then (Stock*PurchasePrice)/PurchaseUnit"
                CommandText = CommandText & " when (ItemCost<=0 or ItemCost is null) and (PurchasePrice=0 or PurchasePrice is null) and isnull(SalePrice,0)>0 then"
                ' The percentage is written into the SQL text as a number. A percentage of 80 with
                ' SalePrice 50 and Stock 10 gives 10 × ((50 × 80 / 100) / 1) = 400.
                CommandText = CommandText & " (Stock*(((SalePrice*" & ItemcostPercentage & ")/100)/PurchaseUnit))"
                CommandText = CommandText & " else 0 end) where BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()
                CommandText = " Update Batches Set GrsStkValueatPurchase= "
                CommandText = CommandText & " (case "
                CommandText = CommandText & " when PurchasePrice>0 then (Stock*PurchasePrice)/PurchaseUnit"
                CommandText = CommandText & " else 0 end) where BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()

                ' Sale-based gross divides by SaleUnit, which the second statement at the top sets
                ' to 1 when it is NULL or 0.
                CommandText = " Update Batches Set GrsStkValueatSale= "
                CommandText = CommandText & " (case "
                CommandText = CommandText & " when SalePrice>0 then"
                CommandText = CommandText & "  (Stock*SalePrice)/SaleUnit"
                CommandText = CommandText & " else 0 end) where BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()

                ' The three tax updates must run after the gross updates, because they read the
                ' gross columns back from the row. The Tax row is joined on PurchaseTaxCode even
                ' for sale values. With no matching Tax row the subquery returns NULL, so the
                ' column becomes NULL.
                CommandText = " Update Batches set TaxStkValueatCost="
                CommandText = CommandText & " (select" & vbTab & "(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then "
                CommandText = CommandText & " ((Batch.GrsStkValueatCost * (Tax.CentralSalesTax/100)) + (Batch.GrsStkValueatCost +(Batch.GrsStkValueatCost * (Tax.CentralSalesTax/100))) * (Tax.LocalSalesTax/100))"
                CommandText = CommandText & " when Tax.LocalSalesTax>0 then (Batch.GrsStkValueatCost * (Tax.LocalSalesTax/100))"
                CommandText = CommandText & " when Tax.CentralSalesTax>0 then  (Batch.GrsStkValueatCost * (Tax.CentralSalesTax/100))"
                CommandText = CommandText & " when Tax.TaxonMRP>0 then  (Batch.Stock * (Batch.Mrp/Batch.PurchaseUnit) * (Tax.TaxonMRP/100))"
                CommandText = CommandText & " else 0 end) as TaxStkValueatCost"
                CommandText = CommandText & " from Batches as Batch"
                CommandText = CommandText & " inner join Tax"
                CommandText = CommandText & " on Tax.TaxCode=Batch.PurchaseTaxCode"
                ' The inner alias Batch is tied to the outer Batches row by BatchCode, so each
                ' correlated subquery sees only the batch being updated.
                CommandText = CommandText & " where Batch.BatchCode=Batches.BatchCode) where BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()

                CommandText = " Update Batches set TaxStkValueatPurchase="
                CommandText = CommandText & " (select" & vbTab & "(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then "
                CommandText = CommandText & " ((Batch.GrsStkValueatPurchase * (Tax.CentralSalesTax/100)) + (Batch.GrsStkValueatPurchase +(Batch.GrsStkValueatPurchase * (Tax.CentralSalesTax/100))) * (Tax.LocalSalesTax/100))"
                CommandText = CommandText & " when Tax.LocalSalesTax>0 then (Batch.GrsStkValueatPurchase * (Tax.LocalSalesTax/100))"
                CommandText = CommandText & " when Tax.CentralSalesTax>0 then  (Batch.GrsStkValueatPurchase * (Tax.CentralSalesTax/100))"
                CommandText = CommandText & " when Tax.TaxonMRP>0 then  (Batch.Stock * (Batch.Mrp/Batch.PurchaseUnit) * (Tax.TaxonMRP/100))"
                CommandText = CommandText & " else 0 end) as TaxStkValueatPurchase"
                CommandText = CommandText & " from Batches as Batch"
                CommandText = CommandText & " inner join Tax"
                CommandText = CommandText & " on Tax.TaxCode=Batch.PurchaseTaxCode"
                CommandText = CommandText & " where Batch.BatchCode=Batches.BatchCode) where BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()

                CommandText = " Update Batches set TaxStkValueatSale="
                CommandText = CommandText & " (select" & vbTab & "(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then "
                CommandText = CommandText & " ((Batch.GrsStkValueatSale * (Tax.CentralSalesTax/100)) + (Batch.GrsStkValueatSale +(Batch.GrsStkValueatSale * (Tax.CentralSalesTax/100))) * (Tax.LocalSalesTax/100))"
                CommandText = CommandText & " when Tax.LocalSalesTax>0 then (Batch.GrsStkValueatSale * (Tax.LocalSalesTax/100))"
                CommandText = CommandText & " when Tax.CentralSalesTax>0 then  (Batch.GrsStkValueatSale * (Tax.CentralSalesTax/100))"
                CommandText = CommandText & " when Tax.TaxonMRP>0 then  (Batch.Stock * (Batch.Mrp/Batch.PurchaseUnit) * (Tax.TaxonMRP/100))"
                CommandText = CommandText & " else 0 end) as TaxStkValueatSale"
                CommandText = CommandText & " from Batches as Batch"
                CommandText = CommandText & " inner join Tax"
                CommandText = CommandText & " on Tax.TaxCode=Batch.PurchaseTaxCode"
                CommandText = CommandText & " where Batch.BatchCode=Batches.BatchCode) where BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()

                ' Stores the central tax part of the cost-based gross alone. It is 0 when the
                ' central rate is not positive, and NULL when no Tax row matches.
                CommandText = " Update Batches set CSTStkValue="
                CommandText = CommandText & " (select" & vbTab & "(case when Tax.CentralSalesTax>0 then  (Batch.GrsStkValueatCost * (Tax.CentralSalesTax/100))"
                CommandText = CommandText & " else 0 end) as TaxStkValueatCost"
                CommandText = CommandText & " from Batches as Batch"
                CommandText = CommandText & " inner join Tax"
                CommandText = CommandText & " on Tax.TaxCode=Batch.PurchaseTaxCode"
                CommandText = CommandText & " where Batch.BatchCode=Batches.BatchCode) where BatchCode=" & Batchcode & ""
                .CommandText = CommandText
                .ExecuteNonQuery()

                ' Net values are summed last from the columns written above. A NULL tax from a
                ' missing Tax row makes the matching net NULL.
                CommandText = " Update Batches set NetStkValueatCost=GrsStkValueatCost+TaxStkValueatCost,"
                CommandText = CommandText & " NetStkValueatPurchase=GrsStkValueatPurchase+TaxStkValueatPurchase,"
                CommandText = CommandText & " NetStkValueatSale=GrsStkValueatSale+TaxStkValueatSale"
                CommandText = CommandText & " where Batchcode = " & Batchcode
                .CommandText = CommandText
                .ExecuteNonQuery()
                ' Calls the shared four-argument UpdateFreestockValue, not the private instance
                ' one, passing on the same connection and transaction.
                UpdateFreestockValue(Batchcode, ItemcostPercentage, TempCon, TempTrans)

            End With

        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Inserts one Batches row copied from a transaction view row by Id. Stock, FreeStock and
    ''' DiscStock come from the arguments, and all other columns, including Batchcode, come from the
    ''' view.
    ''' </summary>
    Public Shared Function CreateNewBatch(ByVal BatchCode As Integer, ByVal TransactionId As Integer, ByVal TransactionMode As Short, ByVal Stock As Double, ByVal FreeStock As Double, ByVal DiscStock As Double, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing)
        Dim Command As IDbCommand
        Try
            Dim CommandText As New Text.StringBuilder
            Command = New SqlClient.SqlCommand
            Command.Connection = Con
            If Not Trans Is Nothing Then
                Command.Transaction = Trans
            End If
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = 0
            ' Mode 1 reads the row from dvw_ProductSaleInformation; any other mode value reads it
            ' from dvw_PurchaseTrans. The two branches differ only in the source view.
            If (TransactionMode = 1) Then
                ' The existence guard tests the BatchCode argument, while the inserted Batchcode
                ' comes from the view row. It prevents a duplicate only when the two are the same
                ' value.
                CommandText.Append("if not exists(select BatchCode from Batches where BatchCode=" & BatchCode & ") ")
                CommandText.Append(" insert into Batches(Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription,")
                CommandText.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)")
                ' The three quantities are written into the SQL as numbers, and DiscStock fills
                ' the DisStock column.
                CommandText.Append(" select Batchcode,ProductCode," & Stock & " as stock," & FreeStock & " as FreeStock," & DiscStock & " as DiscStock,BatchDescription,ExpiryDate,")
                CommandText.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId")
                CommandText.Append(" from dvw_ProductSaleInformation where Id=" & TransactionId)
                Command.CommandText = CommandText.ToString
                Command.ExecuteNonQuery()
            Else
                CommandText.Append("if not exists(select BatchCode from Batches where BatchCode=" & BatchCode & ") ")
                CommandText.Append(" insert into Batches(Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription,")
                CommandText.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)")
                CommandText.Append(" select Batchcode,ProductCode," & Stock & " as stock," & FreeStock & " as FreeStock," & DiscStock & " as DiscStock,BatchDescription,ExpiryDate,")
                CommandText.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId")
                CommandText.Append(" from dvw_PurchaseTrans where Id=" & TransactionId)
                Command.CommandText = CommandText.ToString
                Command.CommandText = CommandText.ToString
                Command.ExecuteNonQuery()
            End If
        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' For every product that has batches, overwrites seven Products columns with the values from
    ''' that product's highest-BatchCode batch. Those columns are MRP, PurchasePrice, PurchaseUnit,
    ''' PurchaseTaxCode, SalePrice, SaleUnit and SalesTaxCode.
    ''' </summary>
    Public Shared Function UpdateLastBatchInfo(ByVal TempCon As IDbConnection, ByVal TempTrans As IDbTransaction)
        Dim Command As SqlClient.SqlCommand
        Dim CommandText As Text.StringBuilder
        Try
            Command = New SqlClient.SqlCommand
            Command.Connection = TempCon
            Command.Transaction = TempTrans
            Command.CommandTimeout = 0
            Command.CommandType = CommandType.Text
            CommandText = New Text.StringBuilder
            ' Each statement has the same shape: MaxBatch finds the top BatchCode per product, the
            ' join fetches that batch's column, and the correlated subquery picks the row for the
            ' product being updated.
            CommandText.Append(" update Products set MRP= (select MRP from (select MaxBatch.ProductCode,Batches.MRP" & vbNewLine)
            CommandText.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode" & vbNewLine)
            CommandText.Append(" from Batches" & vbNewLine)
            CommandText.Append(" group by Batches.ProductCode)MaxBatch" & vbNewLine)
            CommandText.Append(" inner join Batches" & vbNewLine)
            CommandText.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)" & vbNewLine)
            ' Products without any batch are excluded, so their existing values are not replaced
            ' with NULL by an empty subquery.
            CommandText.Append(" where ProductCode in (Select ProductCode from Batches)")
            Command.CommandText = CommandText.ToString
            Command.ExecuteNonQuery()
            ' The builder is emptied before each new statement; without this the next Append would
            ' join two UPDATEs into one command text.
            CommandText.Remove(0, CommandText.Length)
            CommandText.Append("update Products set PurchasePrice= (select PurchasePrice from (select MaxBatch.ProductCode,Batches.PurchasePrice" & vbNewLine)
            CommandText.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode" & vbNewLine)
            CommandText.Append(" from Batches" & vbNewLine)
            CommandText.Append(" group by Batches.ProductCode)MaxBatch" & vbNewLine)
            CommandText.Append(" inner join Batches" & vbNewLine)
            CommandText.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)" & vbNewLine)
            CommandText.Append(" where ProductCode in (Select ProductCode from Batches)")
            Command.CommandText = CommandText.ToString
            Command.ExecuteNonQuery()

            CommandText.Remove(0, CommandText.Length)
            CommandText.Append(" update Products set PurchaseUnit= (select PurchaseUnit from (select MaxBatch.ProductCode,Batches.PurchaseUnit" & vbNewLine)
            CommandText.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode" & vbNewLine)
            CommandText.Append(" from Batches" & vbNewLine)
            CommandText.Append(" group by Batches.ProductCode)MaxBatch" & vbNewLine)
            CommandText.Append(" inner join Batches" & vbNewLine)
            CommandText.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)" & vbNewLine)
            CommandText.Append(" where ProductCode in (Select ProductCode from Batches)")
            Command.CommandText = CommandText.ToString
            Command.ExecuteNonQuery()

            CommandText.Remove(0, CommandText.Length)
            CommandText.Append(" update Products set PurchaseTaxCode= (select PurchaseTaxCode from (select MaxBatch.ProductCode,Batches.PurchaseTaxCode" & vbNewLine)
            CommandText.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode" & vbNewLine)
            CommandText.Append(" from Batches" & vbNewLine)
            CommandText.Append(" group by Batches.ProductCode)MaxBatch" & vbNewLine)
            CommandText.Append(" inner join Batches" & vbNewLine)
            CommandText.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)" & vbNewLine)
            CommandText.Append(" where ProductCode in (Select ProductCode from Batches)")
            Command.CommandText = CommandText.ToString
            Command.ExecuteNonQuery()
            CommandText.Remove(0, CommandText.Length)
            CommandText.Append(" update Products set SalePrice= (select SalePrice from (select MaxBatch.ProductCode,Batches.SalePrice" & vbNewLine)
            CommandText.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode" & vbNewLine)
            CommandText.Append(" from Batches" & vbNewLine)
            CommandText.Append(" group by Batches.ProductCode)MaxBatch" & vbNewLine)
            CommandText.Append(" inner join Batches" & vbNewLine)
            CommandText.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)" & vbNewLine)
            CommandText.Append(" where ProductCode in (Select ProductCode from Batches)")
            Command.CommandText = CommandText.ToString
            Command.ExecuteNonQuery()
            CommandText.Remove(0, CommandText.Length)
            CommandText.Append(" update Products set SaleUnit= (select SaleUnit from (select MaxBatch.ProductCode,Batches.SaleUnit " & vbNewLine)
            CommandText.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode " & vbNewLine)
            CommandText.Append(" from Batches " & vbNewLine)
            CommandText.Append(" group by Batches.ProductCode)MaxBatch " & vbNewLine)
            CommandText.Append(" inner join Batches " & vbNewLine)
            CommandText.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)" & vbNewLine)
            CommandText.Append(" where ProductCode in (Select ProductCode from Batches)")
            Command.CommandText = CommandText.ToString
            Command.ExecuteNonQuery()
            CommandText.Remove(0, CommandText.Length)
            CommandText.Append(" update Products set SalesTaxCode= (select SalesTaxCode from (select MaxBatch.ProductCode,Batches.SalesTaxCode " & vbNewLine)
            CommandText.Append(" from (select Batches.ProductCode,max(Batches.BatchCode) as BatchCode " & vbNewLine)
            CommandText.Append(" from Batches " & vbNewLine)
            CommandText.Append(" group by Batches.ProductCode)MaxBatch" & vbNewLine)
            CommandText.Append(" inner join Batches" & vbNewLine)
            CommandText.Append(" on Batches.BatchCode=MaxBatch.BatchCode)X where x.ProductCode=Products.ProductCode)" & vbNewLine)
            CommandText.Append(" where ProductCode in (Select ProductCode from Batches)")
            Command.CommandText = CommandText.ToString
            Command.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Builds an XML string for a product. It has a "batches" root with one "batch" element per row
    ''' from dsp_BatchDetails, followed by one "FreeScheme" element per row from
    ''' dsp_FreeSchemeDetails.
    ''' </summary>
    Public Shared Function GetBatchXML(ByVal PCode As Integer, ByVal Con As SqlClient.SqlConnection) As String
        Dim SqlDataAdapter As SqlClient.SqlDataAdapter
        Dim SqlCommand As SqlClient.SqlCommand
        Dim ds As DataSet
        Dim NumberOfRows As Integer, i As Short
        Dim PXXMLDoc As System.Xml.XmlDocument
        Dim Element As System.Xml.XmlElement
        Dim str As String
        PXXMLDoc = New System.Xml.XmlDocument
        Try
            SqlCommand = New SqlClient.SqlCommand
            SqlDataAdapter = New SqlClient.SqlDataAdapter
            ds = New DataSet
            SqlCommand.Connection = Con
            SqlCommand.CommandText = "dsp_BatchDetails"
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.Parameters.AddWithValue("@PCode", PCode)
            SqlDataAdapter.SelectCommand = SqlCommand
            SqlDataAdapter.Fill(ds)
            ' The document is created before the first loop so that the root exists even when both
            ' procedures return no rows; the result is then an empty "batches" element.
            PXXMLDoc.LoadXml("<batches/>")
            NumberOfRows = ds.Tables(0).Rows.Count
            If NumberOfRows > 0 Then
                For i = 0 To NumberOfRows - 1
                    Element = PXXMLDoc.CreateElement("batch")
                    ' Attributes are read by column position 0 to 8, so the procedure's result set
                    ' must keep that column order for each attribute to get the right value.
                    Element.SetAttribute("Divisionname", ds.Tables(0).Rows(i).Item(0))
                    Element.SetAttribute("DivisionCode", ds.Tables(0).Rows(i).Item(1))
                    Element.SetAttribute("Productcode", ds.Tables(0).Rows(i).Item(2))
                    Element.SetAttribute("Rate", ds.Tables(0).Rows(i).Item(3))
                    Element.SetAttribute("MRP", ds.Tables(0).Rows(i).Item(4))
                    Element.SetAttribute("salestaxcode", ds.Tables(0).Rows(i).Item(5))
                    Element.SetAttribute("BatchDescription", ds.Tables(0).Rows(i).Item(6))
                    Element.SetAttribute("PurchaseUnit", ds.Tables(0).Rows(i).Item(7))
                    Element.SetAttribute("PurchaseTaxCode", ds.Tables(0).Rows(i).Item(8))
                    PXXMLDoc.DocumentElement.AppendChild(Element)
                Next
            End If
            ' A new command is built for the second procedure, while the same adapter is reused
            ' with its SelectCommand replaced.
            SqlCommand = New SqlClient.SqlCommand
            SqlCommand.Connection = Con
            SqlCommand.CommandText = "dsp_FreeSchemeDetails"
            SqlCommand.CommandType = CommandType.StoredProcedure
            SqlCommand.Parameters.AddWithValue("@PCode", PCode)
            SqlDataAdapter.SelectCommand = SqlCommand
            ds = New DataSet
            SqlDataAdapter.Fill(ds)
            NumberOfRows = ds.Tables(0).Rows.Count
            If NumberOfRows > 0 Then
                For i = 0 To NumberOfRows - 1
                    Element = PXXMLDoc.CreateElement("FreeScheme")
                    ' Column 3 holds the scheme's discount. When it is 0, DiscountAmount gets that
                    ' 0 and DiscountPercentage a single space; otherwise the value goes to
                    ' DiscountPercentage and DiscountAmount gets the space.
                    If ds.Tables(0).Rows(i).Item(3) = 0 Then
                        Element.SetAttribute("DiscountAmount", ds.Tables(0).Rows(i).Item(3))
                        Element.SetAttribute("DiscountPercentage", " ")
                    Else
                        Element.SetAttribute("DiscountPercentage", ds.Tables(0).Rows(i).Item(3))
                        Element.SetAttribute("DiscountAmount", " ")
                    End If
                    Element.SetAttribute("FreeProduct", ds.Tables(0).Rows(i).Item(0))
                    Element.SetAttribute("Qty", ds.Tables(0).Rows(i).Item(1))
                    Element.SetAttribute("FreeQuantity", ds.Tables(0).Rows(i).Item(2))
                    PXXMLDoc.DocumentElement.AppendChild(Element)
                Next
            Else
                str = "-No Category -"
            End If
            ' The returned string is always the serialized document. The text assigned in the
            ' no-scheme branch is replaced here.
            str = PXXMLDoc.OuterXml
            Return str
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Sends the caller's product XML as text to dsp_GetStockStatus. It returns a "Products"
    ''' document with one "Product" element per result row.
    ''' </summary>
    Public Shared Function GetStock4OrderedProducts(ByVal ProductXML As System.Xml.XmlDocument, ByVal Con As SqlClient.SqlConnection) As String
        Dim SqlDataAdapter As SqlClient.SqlDataAdapter
        Dim SqlCommand As SqlClient.SqlCommand
        Dim ds As DataSet
        Dim i As Short
        Dim PXXMLDoc As System.Xml.XmlDocument
        Dim Element As System.Xml.XmlElement
        Dim str As String
        PXXMLDoc = New System.Xml.XmlDocument
        Try
            SqlCommand = New SqlClient.SqlCommand
            SqlDataAdapter = New SqlClient.SqlDataAdapter
            ds = New DataSet
            SqlCommand.Connection = Con
            SqlCommand.CommandText = "dsp_GetStockStatus"
            SqlCommand.CommandType = CommandType.StoredProcedure
            ' The whole incoming document is passed as one string parameter; any parsing of it
            ' happens inside the procedure.
            SqlCommand.Parameters.AddWithValue("@ProductXML", ProductXML.OuterXml)
            SqlDataAdapter.SelectCommand = SqlCommand
            SqlDataAdapter.Fill(ds)

            PXXMLDoc.LoadXml("<Products></Products>")
            For i = 0 To ds.Tables(0).Rows.Count - 1
                Element = PXXMLDoc.CreateElement("Product")
                ' Columns are read by name here, so the procedure must return ProductCode,
                ' ProductName and StockStatus, in any order.
                Element.SetAttribute("ProductCode", ds.Tables(0).Rows(i).Item("ProductCode"))
                Element.SetAttribute("ProductName", ds.Tables(0).Rows(i).Item("ProductName"))
                Element.SetAttribute("StockStatus", ds.Tables(0).Rows(i).Item("StockStatus"))
                PXXMLDoc.DocumentElement.AppendChild(Element)
            Next
            str = PXXMLDoc.OuterXml
            Return str
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Writes FreeStockValueatCost and FreeStockTaxatCost for one batch in the database. Unlike the
    ''' in-memory version, it does not touch the sale- or purchase-price free-stock columns.
    ''' </summary>
    Public Shared Function UpdateFreestockValue(ByVal Batchcode As Long, _
                                                ByVal ItemcostPercentage As Double, _
                                                ByVal TempCon As IDbConnection, _
                                                Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Command As SqlClient.SqlCommand
        Dim CommandText As String

        Try
            Command = New SqlClient.SqlCommand
            With Command
                .Connection = TempCon
                If Not TempTrans Is Nothing Then
                    .Transaction = TempTrans
                End If
                .CommandType = CommandType.Text
                .CommandTimeout = 0
                ' Both unit guards apply only to this batch, because isnull folds NULL and 0 into
                ' one test and the whole condition is joined with AND.
                CommandText = "Update Batches Set PurchaseUnit=1 where " _
                              & " isnull(PurchaseUnit,0)=0 " _
                              & " and BatchCode=" & Batchcode
                .CommandText = CommandText
                .ExecuteNonQuery()

                CommandText = "Update Batches Set SaleUnit=1 where " _
                             & "isnull(SaleUnit,0)=0 " _
                             & " and BatchCode=" & Batchcode
                .CommandText = CommandText
                .ExecuteNonQuery()

                ' A NULL FreeStock is set to 0 so that the FreeStock > 0 filters below skip the
                ' row cleanly.
                CommandText = "Update Batches Set FreeStock=0 where " _
                             & "FreeStock is null " _
                             & " and BatchCode=" & Batchcode
                .CommandText = CommandText
                .ExecuteNonQuery()

                ' Clears both cost-based free-stock columns first. Rows skipped by the later
                ' statements, with no free stock or no matching tax, keep 0.
                CommandText = "Update Batches Set " _
                               & "FreeStockValueatCost=0," _
                               & "FreeStockTaxatCost=0 " _
                               & " where BatchCode=" & Batchcode
                .CommandText = CommandText
                .ExecuteNonQuery()

                CommandText = "Update Batches Set FreeStockValueatCost= "
                CommandText = CommandText & " (case when ItemCost>0 then (FreeStock*ItemCost)/PurchaseUnit"
                CommandText = CommandText & " when (ItemCost<=0 or ItemCost is null) and PurchasePrice>0 then (FreeStock*PurchasePrice)/PurchaseUnit"
                CommandText = CommandText & " when (ItemCost<=0 or ItemCost is null) and (PurchasePrice=0 or PurchasePrice is null) and SalePrice>0 then"
                ' This last fallback does not use ItemcostPercentage or PurchaseUnit. It takes
                ' SalePrice less 85 percent of it, so FreeStock 4 at SalePrice 100 gives 4 × (100
                ' − 85) = 60.
                CommandText = CommandText & " (FreeStock*(SalePrice-((SalePrice*85)/100))) else 0 end)"
                CommandText = CommandText & " where FreeStock>0 " _
                             & " and BatchCode=" & Batchcode
                .CommandText = CommandText
                .ExecuteNonQuery()

                ' Uses the T-SQL UPDATE with a FROM Tax join. When no Tax row matches the batch's
                ' PurchaseTaxCode, the row is not updated and FreeStockTaxatCost stays at the 0
                ' set above.
                CommandText = "Update Batches set "
                CommandText = CommandText & " FreeStockTaxatCost=(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then "
                CommandText = CommandText & " ((Batches.FreeStockValueatCost * (Tax.CentralSalesTax/100)) + (Batches.FreeStockValueatCost +(Batches.FreeStockValueatCost * (Tax.CentralSalesTax/100))) * (Tax.LocalSalesTax/100))"
                CommandText = CommandText & " when Tax.LocalSalesTax>0 then (Batches.FreeStockValueatCost * (Tax.LocalSalesTax/100))"
                CommandText = CommandText & " when Tax.CentralSalesTax>0 then  (Batches.FreeStockValueatCost * (Tax.CentralSalesTax/100))"
                CommandText = CommandText & " when Tax.TaxonMRP>0 then  (Batches.FreeStock * (Batches.Mrp/Batches.PurchaseUnit) * (Tax.TaxonMRP/100))"
                CommandText = CommandText & " else 0 end)"
                ' The join condition and the FreeStock and BatchCode filters share one WHERE
                ' clause, so all three must hold for the tax to be written.
                CommandText = CommandText & " from Tax"
                CommandText = CommandText & " where Tax.TaxCode=Batches.PurchaseTaxCode"
                CommandText = CommandText & " and FreeStock>0 " _
                            & " and BatchCode=" & Batchcode
                .CommandText = CommandText
                .ExecuteNonQuery()

            End With

        Catch ex As Exception
            Throw ex
        Finally
            Command.Dispose()
        End Try
    End Function
End Class
End Namespace
