' Loads, revalues and rolls forward per-batch month-end stock rows in MonthEndBatches on SQL
' Server, and refreshes the matching product totals in ProductTrans. An instance is filled from
' exactly one row chosen by a caller-supplied condition. UpdateStockValue then recomputes its
' stock and free-stock values at cost, sale and purchase price, including tax from the tax
' DataSet, and Update writes them back. The shared routines walk month by month from a start date:
' they first adjust quantities with direct SQL, then call UpdateBatchStockValue, which runs that
' load, revalue and save cycle for one month. Every command runs on the caller's connection and,
' when one is given, the caller's transaction.
Imports System.Data
Imports System.Data.SqlClient

<Serializable> _
Public Class MonthEndBatch
    Inherits GenericMonthEndBatch
    ''' <summary>
    ''' Read by the condition constructor: when True, the single matching row is loaded at once.
    ''' Field initializers run after MyBase.New, so this is already True when the constructor checks
    ''' it.
    ''' </summary>
    Protected GetFieldMemberValuesFromDatabase As Boolean = True

    ''' <summary>
    ''' Tax rows matched on PurchaseTaxCode by the latest lookup. UpdateStockValue and
    ''' UpdateFreestockValue each overwrite it, and only its first row is read.
    ''' </summary>
    Private RowTax() As DataRow

    ''' <summary>
    ''' Creates an instance with no row loaded. Only the SQL Server command object and the
    ''' connection type are set on top of the base setup.
    ''' </summary>
    Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        Me.ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL
    End Sub

    ''' <summary>
    ''' Loads the row matching Condition at once. Exceptions from the load are rethrown as they are,
    ''' so a missing row surfaces as MonthEndBatchNotFoundException and several rows as
    ''' MonthEndBatchOverflowException. IsLockRequired makes the select take update locks.
    ''' </summary>
    Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        Me.ActionCommand = New SqlClient.SqlCommand
        ConnectionType = DBConnectionType.MSSQL

        If GetFieldMemberValuesFromDatabase Then
            Try
                ' Nothing is passed because the override below ignores its Reader argument and
                ' opens its own reader.
                SetFieldValuesToFieldMembers(Nothing)
            Catch ex As MonthEndBatchNotFoundException
                Throw ex
            Catch ex As MonthEndBatchOverflowException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs SELECT * against Table with Condition spliced in as raw SQL, and requires exactly one
    ''' row. No row raises MonthEndBatchNotFoundException. A second row raises
    ''' MonthEndBatchOverflowException, but only after the base method has already copied the first
    ''' row into the members.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Dim Cmd As SqlClient.SqlCommand, CmdStr As String
        Dim DRead As SqlClient.SqlDataReader

        Try
            ' Create the select command
            If IsLockRequired Then
                ' UPDLOCK holds update locks on the rows read, so other writers of the same batch
                ' month wait while the surrounding transaction is open.
                CmdStr = "SELECT * FROM " & Table & " WITH (UPDLOCK) WHERE " & Condition
            Else
                CmdStr = "SELECT * FROM " & Table & " WHERE " & Condition
            End If
            Cmd = New SqlClient.SqlCommand(CmdStr, Connection)
            ' Transaction may be Nothing, in which case the command runs outside any transaction.
            ' SqlClient requires this property to be set when the connection has a local
            ' transaction open.
            Cmd.Transaction = Transaction
            DRead = Cmd.ExecuteReader
            ' If found advance the reader
            If DRead.HasRows Then
                ' Advance the reader one row which populates the fields and return true
                DRead.Read()
                ' The base copies the current row's columns into the field members, so Read must
                ' come first to place the reader on that row.
                MyBase.SetFieldValuesToFieldMembers(DRead)
                ' If found another row then throw exception Overflow
                If DRead.Read = True Then
                    ' Free resources and close sql objects before exception is thrown
                    DRead.Close()
                    Cmd.Dispose()
                    Throw New MonthEndBatchOverflowException(Condition)
                End If
                ' Free resources and close sql objects regularly
                DRead.Close()
                Cmd.Dispose()
            Else
                ' Free resources and close sql objects before exception is thrown
                DRead.Close()
                Cmd.Dispose()
                Throw New MonthEndBatchNotFoundException(Condition)
            End If
        Catch ex As MonthEndBatchNotFoundException
            Throw ex
        Catch ex As MonthEndBatchOverflowException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ' Free resources and close sql objects
            If DRead IsNot Nothing AndAlso DRead.IsClosed = False Then
                DRead.Close()
            End If
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Replays one transaction's quantities into each month-end snapshot from the bill's month up
    ''' to MonthOfStatistics, then optionally rebuilds the ProductTrans opening and closing figures.
    ''' Example: for a bill dated 10 Jan and MonthOfStatistics 1 Apr, CurDate visits Jan, Feb, Mar
    ''' and Apr. Jan to Mar get MonthEndBatches updates. With UpdStatistics set, Feb, Mar and Apr
    ''' get ProductTrans updates, with April's taken from Batches. Returns no value.
    ''' </summary>
    Public Shared Function UpdateMonthEndStatistics(ByVal MonthOfStatistics As Date, ByVal BatchCode As Integer, ByVal BillDate As Date, ByVal TransactionId As Integer, ByVal TransactionMode As Int16, _
                                            ByVal Stock As Double, ByVal FreeStock As Double, ByVal DiscStock As Double, ByVal ItemCostPer As Double, ByVal UpdStatistics As Boolean, ByVal Con As IDbConnection, Optional ByVal Trans As IDbTransaction = Nothing)
        Dim Cmd As SqlClient.SqlCommand, CurDate As Date
        Dim ProductSaleInfo As ProductSaleInformation, SalesInfo As SaleInformation
        Dim CmdStr As System.Text.StringBuilder
        Dim I As Integer

        Try
            CmdStr = New System.Text.StringBuilder

            Cmd = New SqlClient.SqlCommand()
            Cmd.Connection = Con
            If Not Trans Is Nothing Then Cmd.Transaction = Trans
            Cmd.CommandType = CommandType.Text
            ' Zero removes the command time limit, since one call can run many statements across
            ' many months.
            Cmd.CommandTimeout = 0
            ' Format yields text such as 01/03/24 for any day in March 2024. That text is
            ' converted back to a Date using the current culture's date order, so with a day-first
            ' culture the result is the first of the bill's month.
            CurDate = Format(BillDate, "01/MM/yy")
            I = 0
            ' CurDate equals MonthOfStatistics only when MonthOfStatistics is itself the first of
            ' a month. In that case the last iteration skips the snapshot update and reads the
            ' live Batches table for statistics.
            While CurDate <= MonthOfStatistics 'Update monthendbatches
                ' Only earlier months are adjusted in MonthEndBatches; the current month's figures
                ' are read from Batches further down.
                If CurDate < MonthOfStatistics Then

                    CmdStr.Remove(0, CmdStr.Length)

                    ' Mode 1 takes its quantities from the sale transaction record. Any other mode
                    ' adds the Stock and FreeStock arguments, which mode 1 never reads.
                    If TransactionMode = 1 Then
                        ' The insert-if-missing seeds a zero-quantity snapshot copied from the
                        ' transaction view. This lets the update below and UpdateBatchStockValue
                        ' find a row for this month and batch whenever the view holds the
                        ' transaction.
                        CmdStr.Append("if not exists(select BatchCode from MonthEndBatches where MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "' and BatchCode=" & BatchCode & ") " & vbCrLf)

                        CmdStr.Append(" insert into MonthEndBatches(MonthofStatistics,Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription," & vbCrLf)
                        CmdStr.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)" & vbCrLf)
                        CmdStr.Append(" select '" & Format(CurDate, "MM/dd/yy") & "',Batchcode,ProductCode,0 as stock,0 as FreeStock,0 as DiscStock,BatchDescription,ExpiryDate," & vbCrLf)
                        CmdStr.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId" & vbCrLf)
                        CmdStr.Append(" from dvw_ProductSaleInformation where Id=" & TransactionId)

                        Cmd.CommandText = CmdStr.ToString
                        Cmd.ExecuteNonQuery()
                        ' Reloads the transaction and its bill to decide how free quantities
                        ' count. The bill is found by date and bill number, with quotes in the
                        ' number doubled for the SQL literal.
                        ProductSaleInfo = New ProductSaleInformation("ID =" & TransactionId.ToString, Con, Trans, False, True)
                        SalesInfo = New SaleInformation("BillDate = '" & Format(ProductSaleInfo.Transactiondate, "MM/dd/yy") & "' and BNumber = '" & Replace(ProductSaleInfo.BNumber, "'", "''") & "'", Con, Trans, False, True)

                        CmdStr.Remove(0, CmdStr.Length)

                        ' Three cases apply. Free goods without a scheme add Quantity plus
                        ' Freequantity to stock. A FreeTag line is itself free, so its Quantity
                        ' counts as both stock and free stock. Otherwise only Quantity is added.
                        ' Free stock changes only when both bill-level checks return True.
                        ' Example: Quantity 10, Freequantity 2, scheme 0 and tag 0 give
                        ' Stock=Stock +12.
                        If ProductSaleInfo.Schemecode = 0 And ProductSaleInfo.Freequantity <> 0 And ProductSaleInfo.FreeTag = 0 Then
                            ' The + is evaluated before the & concatenation, so the combined
                            ' quantity is appended as a single number.
                            CmdStr.Append("Update MonthEndBatches set Stock=Stock +" & ProductSaleInfo.Quantity + ProductSaleInfo.Freequantity & vbCrLf)
                            If SalesInfo.CheckFreeStockInBill = True Then
                                If SalesInfo.CheckBatchFreeStock Then CmdStr.Append(" ,FreeStock=FreeStock+" & ProductSaleInfo.Freequantity & vbCrLf)
                            End If
                        ElseIf ProductSaleInfo.FreeTag <> 0 Then
                            CmdStr.Append("Update MonthEndBatches set Stock=Stock +" & ProductSaleInfo.Quantity & vbCrLf)
                            If SalesInfo.CheckFreeStockInBill = True Then
                                If SalesInfo.CheckBatchFreeStock Then CmdStr.Append(" ,FreeStock=FreeStock+" & ProductSaleInfo.Quantity & vbCrLf)
                            End If
                        Else
                            CmdStr.Append("Update MonthEndBatches set Stock=Stock +" & ProductSaleInfo.Quantity & vbCrLf)
                        End If

                        ' Discount stock comes from the DiscStock argument in both modes.
                        CmdStr.Append(" ,DisStock=DisStock+" & DiscStock & vbCrLf)
                        CmdStr.Append(" where MonthOfStatistics='" & Format(CurDate, "MM/dd/yy") & "'" & vbCrLf)
                        CmdStr.Append(" and Batchcode=" & BatchCode)
                        Cmd.CommandText = CmdStr.ToString
                        Cmd.ExecuteNonQuery()
                    Else
                        CmdStr.Append("if not exists(select BatchCode from MonthEndBatches where MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "' and BatchCode=" & BatchCode & ") " & vbCrLf)

                        CmdStr.Append(" insert into MonthEndBatches(MonthofStatistics,Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription," & vbCrLf)
                        CmdStr.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)" & vbCrLf)
                        CmdStr.Append(" select '" & Format(CurDate, "MM/dd/yy") & "',Batchcode,ProductCode,0 as stock,0 as FreeStock,0 as DiscStock,BatchDescription,ExpiryDate," & vbCrLf)
                        CmdStr.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId" & vbCrLf)
                        CmdStr.Append(" from dvw_PurchaseTrans where Id=" & TransactionId)

                        Cmd.CommandText = CmdStr.ToString
                        Cmd.ExecuteNonQuery()

                        CmdStr.Remove(0, CmdStr.Length)
                        ' Stock receives the paid and free quantities together, and FreeStock
                        ' receives the free part alone. For Stock 50 and FreeStock 5 this appends
                        ' Stock=Stock +55 and FreeStock=FreeStock+5.
                        CmdStr.Append("Update MonthEndBatches set Stock=Stock +" & Stock + FreeStock & vbCrLf)
                        CmdStr.Append(" ,FreeStock=FreeStock+" & FreeStock & vbCrLf)
                        CmdStr.Append(" ,DisStock=DisStock+" & DiscStock & vbCrLf)
                        CmdStr.Append(" where MonthOfStatistics='" & Format(CurDate, "MM/dd/yy") & "'" & vbCrLf)
                        CmdStr.Append(" and Batchcode=" & BatchCode)
                        Cmd.CommandText = CmdStr.ToString
                        Cmd.ExecuteNonQuery()
                    End If

                    ' Recomputes the snapshot's values from its new quantities. It throws
                    ' MonthEndBatchNotFoundException if no row exists for this month and batch.
                    UpdateBatchStockValue(CurDate, BatchCode, ItemCostPer, Con, Trans)
                End If
                If UpdStatistics AndAlso I <> 0 Then

                    CmdStr.Remove(0, CmdStr.Length)
                    ' Seeds a ProductTrans row for the batch's product in this month if none
                    ' exists. The product is resolved from the snapshot for earlier months or from
                    ' Batches for the final month.
                    CmdStr.Append("if not exists(select ProductCode from Producttrans where MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "' and ProductCode=" & vbCrLf)
                    CmdStr.Append("(select ProductCode from ")
                    If CurDate < MonthOfStatistics Then
                        CmdStr.Append("MonthEndBatches where BatchCode=" & BatchCode & "  and MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "'))")
                    Else : CmdStr.Append("Batches where BatchCode=" & BatchCode & "))")
                    End If

                    CmdStr.Append(" insert into Producttrans(MonthofStatistics,ProductCode) " & vbCrLf)
                    ' The inserted date uses MM/01/yy, which matches the MM/dd/yy text used
                    ' elsewhere when CurDate is a first-of-month.
                    CmdStr.Append(" select '" & Format(CurDate, "MM/01/yy") & "', (select ProductCode from ")
                    If CurDate < MonthOfStatistics Then
                        CmdStr.Append("MonthEndBatches where BatchCode=" & BatchCode & "  and MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "')")
                    Else : CmdStr.Append("Batches where BatchCode=" & BatchCode & ")")
                    End If

                    Cmd.CommandText = CmdStr.ToString
                    Cmd.ExecuteNonQuery()

                    CmdStr.Remove(0, CmdStr.Length)
                    ' Opening figures are the product's totals over all its batches in the
                    ' previous month's snapshot, with nulls counted as 0. If the product has no
                    ' rows there, the derived table is empty and nothing is updated.
                    CmdStr.Append("update ProductTrans set" & vbCrLf)
                    CmdStr.Append(" OpeningStock=Stock," & vbCrLf)
                    CmdStr.Append("OpeningFreeStock= FreeStock," & vbCrLf)
                    CmdStr.Append("OpeningDiscountstock=DisStock," & vbCrLf)
                    CmdStr.Append("OpeningStockValue=GrsStkValueatcost," & vbCrLf)
                    CmdStr.Append("OpeningStockVat=TaxStkValueatcost," & vbCrLf)
                    CmdStr.Append("OpeningStockValueAtPurchase=GrsStkValueatPurchase," & vbCrLf)
                    CmdStr.Append("OpeningStockVATAtPurchase=TaxStkValueatPurchase" & vbCrLf)
                    CmdStr.Append("from (select ProductCode," & vbCrLf)
                    CmdStr.Append("isnull(sum(Stock),0) as Stock," & vbCrLf)
                    CmdStr.Append("isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," & vbCrLf)
                    CmdStr.Append("isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," & vbCrLf)
                    CmdStr.Append("isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," & vbCrLf)
                    CmdStr.Append("isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," & vbCrLf)
                    CmdStr.Append("isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," & vbCrLf)
                    CmdStr.Append("isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase, " & vbCrLf)
                    CmdStr.Append("isnull(sum(FreeStock),0) as FreeStock," & vbCrLf)
                    CmdStr.Append("isnull(sum(DisStock),0) as DisStock " & vbCrLf)
                    CmdStr.Append("FROM MonthEndBatches" & vbCrLf)
                    ' The previous month comes from DateAdd. Its snapshot must hold a row for this
                    ' batch, otherwise the subquery yields NULL and no product matches.
                    CmdStr.Append(" where ProductCode=(select ProductCode from MonthEndBatches where BatchCode=" & BatchCode & "  and MonthofStatistics='" & Format(DateAdd(DateInterval.Month, -1, CurDate), "MM/dd/yy") & "')  and MonthofStatistics='" & Format(DateAdd(DateInterval.Month, -1, CurDate), "MM/dd/yy") & "'")
                    CmdStr.Append("group by ProductCode)Batches " & vbCrLf)
                    CmdStr.Append("where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf)
                    CmdStr.Append("and Producttrans.MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "'")
                    Cmd.CommandText = CmdStr.ToString
                    Cmd.ExecuteNonQuery()

                    CmdStr.Remove(0, CmdStr.Length)
                    ' Closing figures come from this month's snapshot for earlier months, or from
                    ' the live Batches rows for the final month, again summed over every batch of
                    ' the product.
                    CmdStr.Append("update ProductTrans set" & vbCrLf)
                    CmdStr.Append("StockValueAtCostPrice=GrsStkValueatcost," & vbCrLf)
                    CmdStr.Append("StockVATAtCostPrice=TaxStkValueatcost," & vbCrLf)
                    CmdStr.Append("StockValueAtSalePrice=GrsStkValueatSale," & vbCrLf)
                    CmdStr.Append("StockVATAtSalePrice=TaxStkValueatSale," & vbCrLf)
                    CmdStr.Append("StockValueAtPurchasePrice=GrsStkValueatPurchase," & vbCrLf)
                    CmdStr.Append("StockVATAtPurchasePrice=TaxStkValueatPurchase," & vbCrLf)
                    CmdStr.Append("StockinHand=Stock," & vbCrLf)
                    CmdStr.Append("FreeStockInHand =FreeStock," & vbCrLf)
                    CmdStr.Append("DiscountStock = DisStock" & vbCrLf)
                    CmdStr.Append("from (select ProductCode," & vbCrLf)
                    CmdStr.Append("isnull(sum(Stock),0) as Stock," & vbCrLf)
                    CmdStr.Append("isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," & vbCrLf)
                    CmdStr.Append("isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," & vbCrLf)
                    CmdStr.Append("isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," & vbCrLf)
                    CmdStr.Append("isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," & vbCrLf)
                    CmdStr.Append("isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," & vbCrLf)
                    CmdStr.Append("isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase, " & vbCrLf)
                    CmdStr.Append("isnull(sum(FreeStock),0) as FreeStock," & vbCrLf)
                    CmdStr.Append("isnull(sum(DisStock),0) as DisStock " & vbCrLf)
                    If CurDate < MonthOfStatistics Then
                        CmdStr.Append("FROM MonthEndBatches" & vbCrLf)
                        CmdStr.Append(" where ProductCode=(select ProductCode from MonthEndBatches where BatchCode=" & BatchCode & "  and MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "')  and MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "'")
                    Else
                        CmdStr.Append("FROM Batches" & vbCrLf)
                        CmdStr.Append(" where ProductCode=(select ProductCode from Batches where BatchCode=" & BatchCode & ")")
                    End If
                    CmdStr.Append("group by ProductCode)Batches " & vbCrLf)
                    CmdStr.Append("where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf)
                    CmdStr.Append("and Producttrans.MonthofStatistics='" & Format(CurDate, "MM/dd/yy") & "'")
                    Cmd.CommandText = CmdStr.ToString
                    Cmd.ExecuteNonQuery()
                End If
                ' Adding one month to a first-of-month date gives the first of the next month,
                ' which keeps the loop aligned with the snapshot dates.
                CurDate = DateAdd(DateInterval.Month, 1, CurDate)
                I = I + 1
            End While

        Catch ex As Exception
            Throw ex
        Finally
            ' Releases the command on both the normal path and the error path.
            Cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the single snapshot row for the given month and batch without update locks,
    ''' recalculates its values and saves them through Update. The condition formats the date as
    ''' MM/dd/yy, so the callers shown here pass first-of-month dates to match snapshot rows.
    ''' Returns no value.
    ''' </summary>
    Public Shared Function UpdateBatchStockValue(ByVal MonthofStatistics As Date, ByVal Batchcode As Integer, ByVal ItemcostPercentage As Double, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim MonthEndBatch As MonthEndBatch
            MonthEndBatch = New MonthEndBatch("MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "' and BatchCode=" & Batchcode, TempCon, TempTrans, False)
            MonthEndBatch.UpdateStockValue(ItemcostPercentage)
            MonthEndBatch.Update()
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Adds Stock to every snapshot of the batch from FromDate's month through ToDate's month, then
    ''' revalues each month. Example: FromDate 5 Jan and ToDate 20 Mar give an update over 01/01 to
    ''' 03/01, and the loop revalues Jan, Feb and Mar. A month with no snapshot row stops the loop
    ''' with MonthEndBatchNotFoundException after the quantity update has already run.
    ''' </summary>
    Public Shared Function Updatestock(ByVal BatchCode As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Stock As Double, ByVal ItemcostPer As Double, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Cmd As SqlClient.SqlCommand, CurDate As Date
        Dim CmdStr As String


        Try
            Cmd = New SqlClient.SqlCommand()
            Cmd.Connection = TempCon
            If Not TempTrans Is Nothing Then Cmd.Transaction = TempTrans
            Cmd.CommandTimeout = 0

            'Updating stock for the batch from FromDate to ToDate
            CmdStr = " Update MonthEndBatches set Stock=Stock+" & Stock & " where Batchcode=" & BatchCode & " and MonthofStatistics between '" & Format(FromDate, "MM/01/yy") & "' and '" & Format(ToDate, "MM/01/yy") & "'"
            Cmd.CommandText = CmdStr
            Cmd.ExecuteNonQuery()

            CurDate = Format(FromDate, "01/MM/yy")
            While CurDate <= ToDate 'Updating stockvalue of batch from FromDate to ToDate
                ' Revaluation runs after the bulk quantity update so that each month's values
                ' reflect the new stock.
                UpdateBatchStockValue(CurDate, BatchCode, ItemcostPer, TempCon, TempTrans)
                CurDate = DateAdd(DateInterval.Month, 1, CurDate)
            End While
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Same as the overload above, except that revaluation always passes 85 as the item cost
    ''' percentage.
    ''' </summary>
    Public Shared Function Updatestock(ByVal BatchCode As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Stock As Double, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Dim Cmd As SqlClient.SqlCommand, CurDate As Date
        Dim CmdStr As String


        Try
            Cmd = New SqlClient.SqlCommand()
            Cmd.Connection = TempCon
            If Not TempTrans Is Nothing Then Cmd.Transaction = TempTrans
            Cmd.CommandTimeout = 0

            'Updating stock for the batch from FromDate to ToDate
            CmdStr = " Update MonthEndBatches set Stock=Stock+" & Stock & " where Batchcode=" & BatchCode & " and MonthofStatistics between '" & Format(FromDate, "MM/01/yy") & "' and '" & Format(ToDate, "MM/01/yy") & "'"
            Cmd.CommandText = CmdStr
            Cmd.ExecuteNonQuery()

            CurDate = Format(FromDate, "01/MM/yy")
            While CurDate <= ToDate 'Updating stockvalue of batch from FromDate to ToDate
                UpdateBatchStockValue(CurDate, BatchCode, 85, TempCon, TempTrans)
                CurDate = DateAdd(DateInterval.Month, 1, CurDate)
            End While
        Catch ex As Exception
            Throw ex
        Finally
            If Not Cmd Is Nothing Then Cmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Recomputes gross, tax and net stock value at cost, sale and purchase price from the loaded
    ''' quantities and prices, then values the free stock. Results go only into the members, so the
    ''' caller must call Update to store them. Throws when the tax DataSet is missing or
    ''' PurchaseTaxCode has no usable tax row.
    ''' </summary>
    Public Sub UpdateStockValue(ByVal ItemcostPercentage As Double)
        Dim I As Integer
        Try

            I = BatchCode

            ' StockExist is a 0/1 flag that is 1 for any nonzero stock, including negative stock.
            If Stock <> 0 Then StockExist = 1 Else StockExist = 0
            ' A zero PurchaseUnit is replaced by 1 in the member itself, so the divisions below
            ' cannot divide by zero.
            If PurchaseUnit = 0 Then PurchaseUnit = 1

            ' Every value is reset first, so a case that matches no branch leaves 0 rather than a
            ' stale figure.
            GrsStkValueatCost = 0
            TaxStkValueatCost = 0
            NetStkValueatCost = 0
            CSTStkValue = 0

            GrsStkValueatSale = 0
            TaxStkValueatSale = 0
            NetStkValueatSale = 0

            GrsStkValueatPurchase = 0
            TaxStkValueatPurchase = 0
            NetStkValueatPurchase = 0

            '****************GROSS STOCK VALUE AT COST PRICE
            If ItemCost > 0 Then
                ' The cost basis falls back in order: item cost, then purchase price, then a
                ' percentage of sale price. If none is positive the value stays 0. Example: Stock
                ' 20 with no cost or purchase price, SalePrice 50, percentage 80 and PurchaseUnit
                ' 10 give 20 × (50 × 80 / 100 / 10) = 80.
                GrsStkValueatCost = (Stock * ItemCost) / PurchaseUnit
            ElseIf ItemCost <= 0 And PurchasePrice > 0 Then
                GrsStkValueatCost = (Stock * PurchasePrice) / PurchaseUnit
            ElseIf ItemCost <= 0 And PurchasePrice = 0 And SalePrice > 0 Then
                GrsStkValueatCost = Stock * ((SalePrice * (ItemcostPercentage)) / 100 / PurchaseUnit)
            End If
            ' Missing tax data raises a plain Exception before any lookup, so no tax figure is
            ' ever computed without a tax row.
            If DSTax Is Nothing Then
                Throw New Exception("Tax Data not Found")
            ElseIf DSTax.Tables.Count <= 0 Then
                Throw New Exception("Tax Data not Found")
            End If
            ' Select filters the first table on TaxCode. A code absent there is looked up in
            ' DSInvalidTax only to choose the message: found means Invalid Purchase Tax, otherwise
            ' Purchase Tax not Found.
            RowTax = DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
            If RowTax.Length = 0 Then
                If Not DSInvalidTax Is Nothing AndAlso DSInvalidTax.Tables.Count > 0 Then
                    RowTax = DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                    If RowTax.Length <> 0 Then
                        Throw New Exception("Invalid Purchase Tax")
                    End If
                End If
                Throw New Exception("Purchase Tax not Found")
            End If
            Dim TaxationDetail As TaxStruct
            With TaxationDetail
                ' Only the first matching row is used. Each Item value is converted to the struct
                ' field's type on assignment, and a DBNull column makes that conversion throw.
                .Taxcode = RowTax(0).Item("Taxcode")
                .Description = RowTax(0).Item("Description")
                .Centralsalestax = RowTax(0).Item("Centralsalestax")
                .Localsalestax = RowTax(0).Item("Localsalestax")
                .Surcharge = RowTax(0).Item("Surcharge")
                .Taxonmrp = RowTax(0).Item("Taxonmrp")
                .Mrpinclusive = RowTax(0).Item("Mrpinclusive")
                .Taxmode = RowTax(0).Item("Taxmode")
                .TaxApplicable = RowTax(0).Item("TaxApplicable")
                .CESS = RowTax(0).Item("CESS")
                .Inactive = RowTax(0).Item("Inactive")
            End With


            ' Tax cases are checked in order. When both sales taxes apply they compound, with
            ' local tax charged on gross plus central tax. Next come local alone, then central
            ' alone, and tax on MRP only when neither sales tax applies. Example: gross 1000,
            ' central 2 and local 5 give 20 + 1020 × 5 / 100 = 71.
            If TaxationDetail.Localsalestax > 0 And TaxationDetail.Centralsalestax > 0 Then
                TaxStkValueatCost = (GrsStkValueatCost * (TaxationDetail.Centralsalestax / 100)) + ((GrsStkValueatCost + GrsStkValueatCost * (TaxationDetail.Centralsalestax / 100)) * (TaxationDetail.Localsalestax / 100))
            ElseIf TaxationDetail.Localsalestax > 0 Then
                TaxStkValueatCost = GrsStkValueatCost * (TaxationDetail.Localsalestax / 100)
            ElseIf TaxationDetail.Centralsalestax > 0 Then
                TaxStkValueatCost = GrsStkValueatCost * (TaxationDetail.Centralsalestax / 100)
            ElseIf TaxationDetail.Taxonmrp > 0 Then
                ' MRP-based tax ignores the gross value. Stock 20, MRP 30, PurchaseUnit 10 and
                ' Taxonmrp 4 give 20 × 3 × 4 / 100 = 2.4.
                TaxStkValueatCost = Stock * (MRP / PurchaseUnit) * (TaxationDetail.Taxonmrp / 100)
            End If
            If TaxationDetail.Centralsalestax > 0 Then
                ' The central tax share is stored separately whenever central tax applies. In the
                ' compounded case it equals the first term of the tax above.
                CSTStkValue = GrsStkValueatCost * (TaxationDetail.Centralsalestax / 100)
            End If
            NetStkValueatCost = GrsStkValueatCost + TaxStkValueatCost

            '****************GROSS STOCK VALUE AT SALE PRICE
            GrsStkValueatSale = (SalePrice * Stock) / SaleUnit
            ' Sale value uses SaleUnit as its divisor. The tax cases mirror the cost section,
            ' including the same MRP formula.
            If TaxationDetail.Localsalestax > 0 And TaxationDetail.Centralsalestax > 0 Then
                TaxStkValueatSale = (GrsStkValueatSale * (TaxationDetail.Centralsalestax / 100)) + ((GrsStkValueatSale + GrsStkValueatSale * (TaxationDetail.Centralsalestax / 100)) * (TaxationDetail.Localsalestax / 100))
            ElseIf TaxationDetail.Localsalestax > 0 Then
                TaxStkValueatSale = GrsStkValueatSale * (TaxationDetail.Localsalestax / 100)
            ElseIf TaxationDetail.Centralsalestax > 0 Then
                TaxStkValueatSale = GrsStkValueatSale * (TaxationDetail.Centralsalestax / 100)
            ElseIf TaxationDetail.Taxonmrp > 0 Then
                TaxStkValueatSale = Stock * (MRP / PurchaseUnit) * (TaxationDetail.Taxonmrp / 100)
            End If
            NetStkValueatSale = GrsStkValueatSale + TaxStkValueatSale


            '****************GROSS STOCK VALUE AT PURCHASE PRICE
            If PurchasePrice > 0 Then
                ' Without a positive purchase price, the purchase value falls back to the cost
                ' value above, which may itself come from item cost or from sale price.
                GrsStkValueatPurchase = (Stock * PurchasePrice) / PurchaseUnit
            Else
                GrsStkValueatPurchase = GrsStkValueatCost
            End If
            If TaxationDetail.Localsalestax > 0 And TaxationDetail.Centralsalestax > 0 Then
                TaxStkValueatPurchase = (GrsStkValueatPurchase * (TaxationDetail.Centralsalestax / 100)) + ((GrsStkValueatPurchase + GrsStkValueatPurchase * (TaxationDetail.Centralsalestax / 100)) * (TaxationDetail.Localsalestax / 100))
            ElseIf TaxationDetail.Localsalestax > 0 Then
                TaxStkValueatPurchase = GrsStkValueatPurchase * (TaxationDetail.Localsalestax / 100)
            ElseIf TaxationDetail.Centralsalestax > 0 Then
                TaxStkValueatPurchase = GrsStkValueatPurchase * (TaxationDetail.Centralsalestax / 100)
            ElseIf TaxationDetail.Taxonmrp > 0 Then
                TaxStkValueatPurchase = Stock * (MRP / PurchaseUnit) * (TaxationDetail.Taxonmrp / 100)
            End If
            NetStkValueatPurchase = GrsStkValueatPurchase + TaxStkValueatPurchase

            ' Free stock is then valued with the same price fallbacks and its own tax lookup.
            UpdateFreestockValue(ItemcostPercentage)

        Catch ex As TaxNotFoundException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Values FreeStock by the same rules as UpdateStockValue: cost from item cost, purchase price
    ''' or a percentage of sale price; purchase value falling back to cost; and the same tax cases.
    ''' When FreeStock is 0 or negative, all six figures stay 0 and the tax data is not consulted.
    ''' </summary>
    Private Sub UpdateFreestockValue(ByVal itemcostpercentage As Double)
        'Updating free stock values at cost, purchase price and sale price
        Try
            FreeStockTaxatCost = 0
            FreeStockValueatCost = 0
            FreeStockTaxatPurchaseprice = 0
            FreeStockValueatPurchaseprice = 0
            FreeStockTaxatSalePrice = 0
            FreeStockValueatSaleprice = 0
            If FreeStock > 0 Then
                If ItemCost > 0 Then
                    Me.FreeStockValueatCost = (FreeStock * ItemCost) / PurchaseUnit
                ElseIf ItemCost <= 0 And PurchasePrice > 0 Then
                    Me.FreeStockValueatCost = (FreeStock * PurchasePrice) / PurchaseUnit
                ElseIf ItemCost <= 0 And PurchasePrice = 0 And SalePrice > 0 Then
                    Me.FreeStockValueatCost = FreeStock * ((SalePrice * itemcostpercentage) / 100 / PurchaseUnit)
                End If

                ' Sale value needs no fallback and is computed for any positive free stock.
                Me.FreeStockValueatSaleprice = (SalePrice * FreeStock) / SaleUnit

                If PurchasePrice > 0 Then
                    Me.FreeStockValueatPurchaseprice = (FreeStock * PurchasePrice) / PurchaseUnit
                Else
                    Me.FreeStockValueatPurchaseprice = Me.FreeStockValueatCost
                End If

                ' This tax check sits inside the FreeStock branch, so here it runs only when there
                ' is free stock to value. When called from UpdateStockValue, the same check has
                ' already passed.
                If DSTax Is Nothing Then
                    Throw New Exception("Tax Data not Found")
                ElseIf DSTax.Tables.Count <= 0 Then
                    Throw New Exception("Tax Data not Found")
                End If
                RowTax = DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                If RowTax.Length = 0 Then
                    If Not DSInvalidTax Is Nothing AndAlso DSInvalidTax.Tables.Count > 0 Then
                        RowTax = DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                        If RowTax.Length <> 0 Then
                            Throw New Exception("Invalid Purchase Tax")
                        End If
                    End If
                    Throw New Exception("Purchase Tax not Found")
                End If
                Dim TaxationDetail As TaxStruct
                With TaxationDetail
                    .Taxcode = RowTax(0).Item("Taxcode")
                    .Description = RowTax(0).Item("Description")
                    .Centralsalestax = RowTax(0).Item("Centralsalestax")
                    .Localsalestax = RowTax(0).Item("Localsalestax")
                    .Surcharge = RowTax(0).Item("Surcharge")
                    .Taxonmrp = RowTax(0).Item("Taxonmrp")
                    .Mrpinclusive = RowTax(0).Item("Mrpinclusive")
                    .Taxmode = RowTax(0).Item("Taxmode")
                    .TaxApplicable = RowTax(0).Item("TaxApplicable")
                    .CESS = RowTax(0).Item("CESS")
                    .Inactive = RowTax(0).Item("Inactive")
                End With

                If TaxationDetail.Localsalestax > 0 And TaxationDetail.Centralsalestax > 0 Then
                    Me.FreeStockTaxatCost = (FreeStockValueatCost * (TaxationDetail.Centralsalestax / 100)) + ((FreeStockValueatCost + FreeStockValueatCost * (TaxationDetail.Centralsalestax / 100)) * (TaxationDetail.Localsalestax / 100))
                    Me.FreeStockTaxatPurchaseprice = (FreeStockValueatPurchaseprice * (TaxationDetail.Centralsalestax / 100)) + ((FreeStockValueatPurchaseprice + FreeStockValueatPurchaseprice * (TaxationDetail.Centralsalestax / 100)) * (TaxationDetail.Localsalestax / 100))
                    Me.FreeStockTaxatSalePrice = (FreeStockValueatSaleprice * (TaxationDetail.Centralsalestax / 100)) + ((FreeStockValueatSaleprice + FreeStockValueatSaleprice * (TaxationDetail.Centralsalestax / 100)) * (TaxationDetail.Localsalestax / 100))
                ElseIf TaxationDetail.Localsalestax > 0 Then
                    Me.FreeStockTaxatCost = FreeStockValueatCost * (TaxationDetail.Localsalestax / 100)
                    Me.FreeStockTaxatPurchaseprice = FreeStockValueatPurchaseprice * (TaxationDetail.Localsalestax / 100)
                    Me.FreeStockTaxatSalePrice = FreeStockValueatSaleprice * (TaxationDetail.Localsalestax / 100)
                ElseIf TaxationDetail.Centralsalestax > 0 Then
                    Me.FreeStockTaxatCost = FreeStockValueatCost * (TaxationDetail.Centralsalestax / 100)
                    Me.FreeStockTaxatPurchaseprice = FreeStockValueatPurchaseprice * (TaxationDetail.Centralsalestax / 100)
                    Me.FreeStockTaxatSalePrice = FreeStockValueatSaleprice * (TaxationDetail.Centralsalestax / 100)
                ElseIf TaxationDetail.Taxonmrp > 0 Then
                    ' Under MRP-based tax all three bases get the same figure, since it depends
                    ' only on FreeStock, MRP, PurchaseUnit and the rate.
                    Me.FreeStockTaxatCost = FreeStock * (MRP / PurchaseUnit) * (TaxationDetail.Taxonmrp / 100)
                    Me.FreeStockTaxatPurchaseprice = FreeStock * (MRP / PurchaseUnit) * (TaxationDetail.Taxonmrp / 100)
                    Me.FreeStockTaxatSalePrice = FreeStock * (MRP / PurchaseUnit) * (TaxationDetail.Taxonmrp / 100)
                End If

            End If

        Catch ex As TaxNotFoundException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
