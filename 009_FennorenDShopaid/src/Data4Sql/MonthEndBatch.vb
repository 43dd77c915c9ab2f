Imports System.Text
Namespace Data4Sql
<Serializable()> _
Public Class MonthEndBatch
    Inherits GenericMonthEndBatch
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ConnectionType = DBConnectionType.SQLServer
        ''Comments:That no set field values to field members is needed.
    End Sub
    ''' <summary>
    ''' Loads the single row of Table that matches Condition, where Condition is a SQL predicate
    ''' placed after WHERE. It throws MonthEndBatchNotFoundException when no row matches and
    ''' MonthEndBatchOverflowException when more than one does, so a constructed object reflects
    ''' exactly one row.
    ''' </summary>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New System.Data.SqlClient.SqlCommand
        ''Begin:The below is necessary because  SQL Server's connection can
        ''countain only one active datReader per connection.
        ConnectionType = DBConnectionType.SQLServer
        Try
            ' Nothing is passed because the override ignores its argument and opens its own reader
            ' on Connection.
            SetFieldValuesToFieldMembers(Nothing)
        Catch MENBNFE As MonthEndBatchNotFoundException
            Throw MENBNFE
        Catch MENBOE As MonthEndBatchOverflowException
            Throw MENBOE
        Catch E As Exception
            Throw E
        End Try
        ''End
    End Sub
    ''' <summary>
    ''' Ignores Reader and runs SELECT * on Table filtered by Condition inside Me.Transaction, so
    ''' the read can see uncommitted work of that transaction. The base implementation copies the
    ''' first row into the field members, and a second Read shows whether the condition matched more
    ''' than one row. Before returning, and before either of its own throws, the reader is closed
    ''' and the command disposed, which leaves the connection free for the next command.
    ''' </summary>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As IDataReader)
        Try
            ' Condition is inserted unchanged, so it must be a complete predicate such as
            ' BatchCode=12.
            Dim SqlString As String = "SELECT * FROM " & Me.Table & " WHERE " & Condition
            Dim SqlCommand1 As New SqlClient.SqlCommand(SqlString, Connection)
            SqlCommand1.Transaction = Me.Transaction
            Dim LocalReader As SqlClient.SqlDataReader = SqlCommand1.ExecuteReader
            If LocalReader.HasRows Then
                ' This Read is needed even though HasRows is True, because HasRows does not move
                ' the reader onto the first row.
                LocalReader.Read()
                MyBase.SetFieldValuesToFieldMembers(LocalReader)
                ' A second successful Read means at least two rows matched. The fields already
                ' hold the first row's values when the overflow exception is raised.
                If LocalReader.Read Then
                    ''Problem
                    LocalReader.Close()
                    SqlCommand1.Dispose()
                    Throw New MonthEndBatchOverflowException(Condition)
                End If
                LocalReader.Close()
                SqlCommand1.Dispose()
                Exit Sub
            Else
                ''Problem.
                LocalReader.Close()
                SqlCommand1.Dispose()
                Throw New MonthEndBatchNotFoundException(Condition)
            End If
        Catch MENBNFE As MonthEndBatchNotFoundException
            Throw MENBNFE
        Catch MENBOE As MonthEndBatchOverflowException
            Throw MENBOE
        Catch E As Exception
            Throw E
        End Try
    End Sub
   ''' <summary>
   ''' Carries one bill's stock movement forward month by month, from the month of BillDate up to
   ''' MonthOfStatistics. For each earlier month it makes sure a MonthEndBatches row exists for the
   ''' batch, adds the quantities and revalues the row through UpdateBatchStockValue. With
   ''' UpdStatistics it also rewrites the product's opening and closing figures in ProductTrans from
   ''' the batch totals. Every command shares Con and the optional Trans, so a caller holding Trans
   ''' can commit or roll back the whole carry-forward as one unit. The function sets no return
   ''' value.
   ''' </summary>
   Public Shared Function UpdateMonthEndStatistics(ByVal MonthOfStatistics As Date, ByVal BatchCode As Integer, ByVal BillDate As Date, _
   ByVal TransactionId As Integer, ByVal TransactionMode As Int16, ByVal Stock As Double, ByVal FreeStock As Double, ByVal DiscStock As Double, _
   ByVal ItemCostPer As Double, ByVal UpdStatistics As Boolean, ByVal Con As System.Data.IDbConnection, Optional ByVal Trans As System.Data.IDbTransaction = Nothing)
        Dim MyCMD As System.Data.SqlClient.SqlCommand
        Try
            Dim i As Integer
            Dim MHCalendar As New System.Text.StringBuilder
            Dim TmpDate As Date
            MyCMD = New System.Data.SqlClient.SqlCommand
            MyCMD.Connection = Con
            If Trans IsNot Nothing Then MyCMD.Transaction = Trans
            MyCMD.CommandType = CommandType.Text
            ' A CommandTimeout of 0 lets each statement run without a time limit, since one call
            ' issues several statements for each month.
            MyCMD.CommandTimeout = 0
            ' Builds a day-01 string from BillDate's month and year and converts it back with
            ' CType, which parses it under the current culture's date settings. The loop then
            ' steps from that date one month at a time.
            TmpDate = CType(Format(BillDate, "01/MM/yy"), Date)
            ' i counts loop passes. It is 0 only on the first pass, which the ProductTrans refresh
            ' below skips.
            i = 0 'firstloop
            ' Example: a bill dated 20 Jan with MonthOfStatistics 1 Apr gives passes for 1 Jan, 1
            ' Feb, 1 Mar and 1 Apr. The first three add stock to MonthEndBatches; the last, being
            ' equal to MonthOfStatistics, only refreshes ProductTrans; reaching 1 May ends the
            ' loop.
            Do Until TmpDate > MonthOfStatistics
                ' Only months strictly before MonthOfStatistics get batch rows inserted or
                ' increased here.
                If TmpDate < MonthOfStatistics Then
                    ''Changed purchasetax from taxcode to purchasetaxcode in monthendbatches
                    ''coz in dv_stockaccounts purchasetax is used.09/04/07 
                    MHCalendar.Remove(0, MHCalendar.Length)
                    ' Both branches insert the same columns and differ only in the view the batch
                    ' attributes are copied from: sale entries read dvw_ProductSaleInformation,
                    ' and every other mode reads dvw_PurchaseTrans, each filtered by
                    ' TransactionId. The IF NOT EXISTS guard inserts at most one row per batch and
                    ' month, with zero quantities, so the increment that follows finds a row
                    ' whenever the view returns one for TransactionId.
                    If TransactionMode = Utilities.TransactionMode.SaleEntry Then
                        MHCalendar.Append("if not exists(select BatchCode from MonthEndBatches where MonthofStatistics='" & Format(TmpDate, "MM/dd/yy") & "' and BatchCode=" & BatchCode & ") " & vbCrLf)
                        MHCalendar.Append(" insert into MonthEndBatches(MonthofStatistics,Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription," & vbCrLf)
                        MHCalendar.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)" & vbCrLf)
                        MHCalendar.Append(" select '" & Format(TmpDate, "MM/dd/yy") & "',Batchcode,ProductCode,0 as stock,0 as FreeStock,0 as DiscStock,BatchDescription,ExpiryDate," & vbCrLf)
                        MHCalendar.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId" & vbCrLf)
                        MHCalendar.Append(" from dvw_ProductSaleInformation where Id=" & TransactionId)
                        MyCMD.CommandText = MHCalendar.ToString
                        MyCMD.ExecuteNonQuery()
                    Else
                        MHCalendar.Append("if not exists(select BatchCode from MonthEndBatches where MonthofStatistics='" & Format(TmpDate, "MM/dd/yy") & "' and BatchCode=" & BatchCode & ") " & vbCrLf)
                        MHCalendar.Append(" insert into MonthEndBatches(MonthofStatistics,Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription," & vbCrLf)
                        MHCalendar.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)" & vbCrLf)
                        MHCalendar.Append(" select '" & Format(TmpDate, "MM/dd/yy") & "',Batchcode,ProductCode,0 as stock,0 as FreeStock,0 as DiscStock,BatchDescription,ExpiryDate," & vbCrLf)
                        MHCalendar.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId" & vbCrLf)
                        MHCalendar.Append(" from dvw_PurchaseTrans where Id=" & TransactionId)
                        MyCMD.CommandText = MHCalendar.ToString
                        MyCMD.ExecuteNonQuery()
                    End If
                    ' The builder is cleared and reused for each statement, so CommandText carries
                    ' one statement at a time.
                    MHCalendar.Remove(0, MHCalendar.Length)
                    ' The Stock column grows by Stock plus FreeStock because + binds tighter than
                    ' &. With Stock 10 and FreeStock 2 the text reads Stock=Stock +12, while
                    ' FreeStock rises by 2.
                    MHCalendar.Append("Update MonthEndBatches set Stock=Stock +" & Stock + FreeStock & vbCrLf)
                    MHCalendar.Append(" ,FreeStock=FreeStock+" & FreeStock & vbCrLf)
                    MHCalendar.Append(" ,DisStock=DisStock+" & DiscStock & vbCrLf)
                    MHCalendar.Append(" where MonthOfStatistics='" & Format(TmpDate, "MM/dd/yy") & "'" & vbCrLf)
                    MHCalendar.Append(" and Batchcode=" & BatchCode)
                    MyCMD.CommandText = MHCalendar.ToString
                    MyCMD.ExecuteNonQuery()
                    ' Revaluation must follow the quantity update, since the values it computes
                    ' are multiples of the new Stock.
                    UpdateBatchStockValue(TmpDate, BatchCode, ItemCostPer, Con, Trans)
                End If
                ' ProductTrans is refreshed only when requested, and never on the first pass,
                ' because the opening figures are read from the previous month's MonthEndBatches
                ' rows.
                If UpdStatistics = True AndAlso i <> 0 Then
                    MHCalendar.Remove(0, MHCalendar.Length)
                    ' Sets the product's opening figures for TmpDate to the totals of all its
                    ' batches in the previous month. The inner subquery finds the product through
                    ' this BatchCode's row for that month, and the derived table named Batches
                    ' joins back to ProductTrans on ProductCode and month. If the batch has no row
                    ' in the previous month, the subquery yields NULL and no ProductTrans row
                    ' changes.
                    MHCalendar.Append("update ProductTrans set" & vbCrLf)
                    MHCalendar.Append(" OpeningStock=Stock," & vbCrLf)
                    MHCalendar.Append("OpeningFreeStock= FreeStock," & vbCrLf)
                    MHCalendar.Append("OpeningDiscountstock=DisStock," & vbCrLf)
                    MHCalendar.Append("OpeningStockValue=GrsStkValueatcost," & vbCrLf)
                    MHCalendar.Append("OpeningStockVat=TaxStkValueatcost," & vbCrLf)
                    MHCalendar.Append("OpeningStockValueAtPurchase=GrsStkValueatPurchase," & vbCrLf)
                    MHCalendar.Append("OpeningStockVATAtPurchase=TaxStkValueatPurchase" & vbCrLf)
                    MHCalendar.Append("from (select ProductCode," & vbCrLf)
                    MHCalendar.Append("isnull(sum(Stock),0) as Stock," & vbCrLf)
                    MHCalendar.Append("isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," & vbCrLf)
                    MHCalendar.Append("isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," & vbCrLf)
                    MHCalendar.Append("isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," & vbCrLf)
                    MHCalendar.Append("isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," & vbCrLf)
                    MHCalendar.Append("isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," & vbCrLf)
                    MHCalendar.Append("isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase, " & vbCrLf)
                    MHCalendar.Append("isnull(sum(FreeStock),0) as FreeStock," & vbCrLf)
                    MHCalendar.Append("isnull(sum(DisStock),0) as DisStock " & vbCrLf)
                    MHCalendar.Append("FROM MonthEndBatches" & vbCrLf)
                    MHCalendar.Append(" where ProductCode=(select ProductCode from MonthEndBatches where BatchCode=" & BatchCode & "  and MonthofStatistics='" & Format(DateAdd(DateInterval.Month, CType(-1, Double), TmpDate), "MM/dd/yy") & "')  and MonthofStatistics='" & Format(DateAdd(DateInterval.Month, CType(-1, Double), TmpDate), "MM/dd/yy") & "'")
                    MHCalendar.Append("group by ProductCode)Batches " & vbCrLf)
                    MHCalendar.Append("where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf)
                    MHCalendar.Append("and Producttrans.MonthofStatistics='" & Format(TmpDate, "MM/dd/yy") & "'")
                    MyCMD.CommandText = MHCalendar.ToString
                    MyCMD.ExecuteNonQuery()
                    MHCalendar.Remove(0, MHCalendar.Length)
                    ' Sets the product's closing stock and values for TmpDate to the totals of all
                    ' its batches.
                    MHCalendar.Append("update ProductTrans set" & vbCrLf)
                    MHCalendar.Append("StockValueAtCostPrice=GrsStkValueatcost," & vbCrLf)
                    MHCalendar.Append("StockVATAtCostPrice=TaxStkValueatcost," & vbCrLf)
                    MHCalendar.Append("StockValueAtSalePrice=GrsStkValueatSale," & vbCrLf)
                    MHCalendar.Append("StockVATAtSalePrice=TaxStkValueatSale," & vbCrLf)
                    MHCalendar.Append("StockValueAtPurchasePrice=GrsStkValueatPurchase," & vbCrLf)
                    MHCalendar.Append("StockVATAtPurchasePrice=TaxStkValueatPurchase," & vbCrLf)
                    MHCalendar.Append("StockinHand=Stock," & vbCrLf)
                    MHCalendar.Append("FreeStockInHand =FreeStock," & vbCrLf)
                    MHCalendar.Append("DiscountStock = DisStock" & vbCrLf)
                    MHCalendar.Append("from (select ProductCode," & vbCrLf)
                    MHCalendar.Append("isnull(sum(Stock),0) as Stock," & vbCrLf)
                    MHCalendar.Append("isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," & vbCrLf)
                    MHCalendar.Append("isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," & vbCrLf)
                    MHCalendar.Append("isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," & vbCrLf)
                    MHCalendar.Append("isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," & vbCrLf)
                    MHCalendar.Append("isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," & vbCrLf)
                    MHCalendar.Append("isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase, " & vbCrLf)
                    MHCalendar.Append("isnull(sum(FreeStock),0) as FreeStock," & vbCrLf)
                    MHCalendar.Append("isnull(sum(DisStock),0) as DisStock " & vbCrLf)
                    ' For earlier months the totals come from the stored MonthEndBatches snapshot.
                    ' Once TmpDate equals MonthOfStatistics they come from the Batches table,
                    ' filtered by ProductCode only.
                    If TmpDate < MonthOfStatistics Then
                        MHCalendar.Append("FROM MonthEndBatches" & vbCrLf)
                        MHCalendar.Append(" where ProductCode=(select ProductCode from MonthEndBatches where BatchCode=" & BatchCode & "  and MonthofStatistics='" & Format(TmpDate, "MM/dd/yy") & "')  and MonthofStatistics='" & Format(TmpDate, "MM/dd/yy") & "'")
                    Else
                        MHCalendar.Append("FROM Batches" & vbCrLf)
                        MHCalendar.Append(" where ProductCode=(select ProductCode from Batches where BatchCode=" & BatchCode & ")")
                    End If
                    MHCalendar.Append("group by ProductCode)Batches " & vbCrLf)
                    MHCalendar.Append("where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf)
                    MHCalendar.Append("and Producttrans.MonthofStatistics='" & Format(TmpDate, "MM/dd/yy") & "'")
                    MyCMD.CommandText = MHCalendar.ToString
                    MyCMD.ExecuteNonQuery()
                End If
                ' Steps by calendar month, so 1 Jan becomes 1 Feb, then 1 Mar.
                TmpDate = DateAdd(DateInterval.Month, CType(1, Double), TmpDate)
                i = i + 1
            Loop
        Catch ex As Exception
            Throw ex
        Finally
            MyCMD.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Recomputes the stored values of the one batch row selected by MonthofStatistics and
    ''' BatchCode, using its Stock, prices and purchase tax code. The statements must run in this
    ''' order, because each later one reads columns written by an earlier one, ending with net
    ''' values as gross plus tax. ItemcostPercentage matters only for rows priced by SalePrice
    ''' alone. The commands run on TempCon and TempTrans, which they share with the caller.
    ''' </summary>
    Public Shared Function UpdateBatchStockValue(ByVal MonthofStatistics As Date, ByVal Batchcode As Integer, ByVal ItemcostPercentage As Double, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        Dim tmpCMD As System.Data.SqlClient.SqlCommand

        Try
            tmpCMD = New System.Data.SqlClient.SqlCommand
            tmpCMD.Connection = TempCon
            If TempTrans IsNot Nothing Then tmpCMD.Transaction = TempTrans
            tmpCMD.CommandType = CommandType.Text
            tmpCMD.CommandTimeout = 0
            Dim MHCalendar As New System.Text.StringBuilder

            ''1.Value should be zero if purchaseunit is Zero or Null.
            ''2.Yet other assignments are also made.To ensure Zero values
            ''These values would have nothing to do with the value added by the following queries.
            MHCalendar.Append(" Update MonthEndBatches Set PurchaseUnit=1 where (PurchaseUnit is null or PurchaseUnit=0) and MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "' and BatchCode=" & Batchcode)
            ' Running this before the value formulas means each division by PurchaseUnit below
            ' sees a non-zero, non-null unit for this row.
            tmpCMD.CommandText = MHCalendar.ToString
            tmpCMD.ExecuteNonQuery()
            MHCalendar.Remove(0, MHCalendar.Length)
            ' Values are zeroed first because the tax statement updates only rows that have a
            ' matching Tax row. A batch whose PurchaseTaxCode has no Tax entry therefore ends with
            ' zero tax rather than values from an earlier run.
            MHCalendar.Append(" Update MonthEndBatches Set GrsStkValueatCost=0,NetStkValueatCost=0,TaxStkValueatCost=0,CSTStkValue=0," & vbCrLf)
            MHCalendar.Append(" GrsStkValueatSale=0,NetStkValueatSale=0,TaxStkValueatSale=0," & vbCrLf)
            MHCalendar.Append(" GrsStkValueatPurchase=0,NetStkValueatPurchase=0,TaxStkValueatPurchase=0" & vbCrLf)
            MHCalendar.Append("  where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "' and BatchCode=" & Batchcode)
            tmpCMD.CommandText = MHCalendar.ToString
            tmpCMD.ExecuteNonQuery()

            MHCalendar.Remove(0, MHCalendar.Length)
            ' Gross value at cost takes the first usable price: ItemCost, else PurchasePrice, both
            ' divided by PurchaseUnit, else SalePrice less ItemcostPercentage percent, else 0.
            ' Example: Stock 10, no ItemCost or PurchasePrice, SalePrice 50 and percentage 85 give
            ' 10*(50-42.5)=75. That last branch is not divided by PurchaseUnit.
            MHCalendar.Append(" Update MonthEndBatches Set GrsStkValueatCost= " & vbCrLf)
            MHCalendar.Append(" (case when ItemCost>0 then (Stock*ItemCost)/PurchaseUnit" & vbCrLf)
            MHCalendar.Append(" when (ItemCost<=0 or ItemCost is null) and PurchasePrice>0 then (Stock*PurchasePrice)/PurchaseUnit" & vbCrLf)
            ''Observe the goes to step of the calcualtion.
            MHCalendar.Append(" when (ItemCost<=0 or ItemCost is null) and (PurchasePrice=0 or PurchasePrice is null) and SalePrice>0 then" & vbCrLf)
            MHCalendar.Append(" (Stock*(SalePrice-((SalePrice*" & ItemcostPercentage & ")/100))) else 0 end)," & vbCrLf)
            MHCalendar.Append(" GrsStkValueatPurchase= " & vbCrLf)
            MHCalendar.Append(" (case  when PurchasePrice>0 then (Stock*PurchasePrice)/PurchaseUnit else 0 end)," & vbCrLf)
            MHCalendar.Append(" GrsStkValueatSale= " & vbCrLf)
            MHCalendar.Append(" (case when SalePrice>0 then (Stock*SalePrice)/SaleUnit else 0 end)" & vbCrLf)
            MHCalendar.Append("  where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "' and BatchCode=" & Batchcode)
            tmpCMD.CommandText = MHCalendar.ToString
            tmpCMD.ExecuteNonQuery()

            MHCalendar.Remove(0, MHCalendar.Length)
            ' Tax comes from the Tax row whose TaxCode equals PurchaseTaxCode, for all three value
            ' bases. With both rates positive it compounds: central tax on the gross, plus local
            ' tax on gross-plus-central. Example: gross 100, CentralSalesTax 2 and LocalSalesTax 4
            ' give 2 + 102*0.04 = 6.08. When neither local nor central rate is positive, TaxonMRP
            ' gives Stock times MRP per PurchaseUnit times the rate, the same amount for cost,
            ' purchase and sale.
            MHCalendar.Append(" Update MonthEndBatches set " & vbCrLf)
            MHCalendar.Append(" TaxStkValueatCost=(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then " & vbCrLf)
            MHCalendar.Append(" ((MonthEndBatches.GrsStkValueatCost * (Tax.CentralSalesTax/100)) + (MonthEndBatches.GrsStkValueatCost +(MonthEndBatches.GrsStkValueatCost * (Tax.CentralSalesTax/100))) * (Tax.LocalSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.LocalSalesTax>0 then (MonthEndBatches.GrsStkValueatCost * (Tax.LocalSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.CentralSalesTax>0 then  (MonthEndBatches.GrsStkValueatCost * (Tax.CentralSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.TaxonMRP>0 then  (MonthEndBatches.Stock * (MonthEndBatches.Mrp/MonthEndBatches.PurchaseUnit) * (Tax.TaxonMRP/100))" & vbCrLf)
            MHCalendar.Append(" else 0 end)," & vbCrLf)
            MHCalendar.Append(" TaxStkValueatPurchase=(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then " & vbCrLf)
            MHCalendar.Append(" ((MonthEndBatches.GrsStkValueatPurchase * (Tax.CentralSalesTax/100)) + (MonthEndBatches.GrsStkValueatPurchase +(MonthEndBatches.GrsStkValueatPurchase * (Tax.CentralSalesTax/100))) * (Tax.LocalSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.LocalSalesTax>0 then (MonthEndBatches.GrsStkValueatPurchase * (Tax.LocalSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.CentralSalesTax>0 then  (MonthEndBatches.GrsStkValueatPurchase * (Tax.CentralSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.TaxonMRP>0 then  (MonthEndBatches.Stock * (MonthEndBatches.Mrp/MonthEndBatches.PurchaseUnit) * (Tax.TaxonMRP/100))" & vbCrLf)
            MHCalendar.Append(" else 0 end)," & vbCrLf)
            MHCalendar.Append(" TaxStkValueatSale=(case when Tax.LocalSalesTax>0 and Tax.CentralSalesTax>0  then " & vbCrLf)
            MHCalendar.Append(" ((MonthEndBatches.GrsStkValueatSale * (Tax.CentralSalesTax/100)) + (MonthEndBatches.GrsStkValueatSale +(MonthEndBatches.GrsStkValueatSale * (Tax.CentralSalesTax/100))) * (Tax.LocalSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.LocalSalesTax>0 then (MonthEndBatches.GrsStkValueatSale * (Tax.LocalSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.CentralSalesTax>0 then  (MonthEndBatches.GrsStkValueatSale * (Tax.CentralSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" when Tax.TaxonMRP>0 then  (MonthEndBatches.Stock * (MonthEndBatches.Mrp/MonthEndBatches.PurchaseUnit) * (Tax.TaxonMRP/100))" & vbCrLf)
            MHCalendar.Append(" else 0 end)," & vbCrLf)
            ' CSTStkValue holds only the central portion on the cost basis. In the example above
            ' it is 2, while TaxStkValueatCost is 6.08.
            MHCalendar.Append(" CSTStkValue=(case when Tax.CentralSalesTax>0 then  (MonthEndBatches.GrsStkValueatCost * (Tax.CentralSalesTax/100))" & vbCrLf)
            MHCalendar.Append(" else 0 end)" & vbCrLf)
            MHCalendar.Append(" from Tax" & vbCrLf)
            MHCalendar.Append(" where Tax.TaxCode=MonthEndBatches.PurchaseTaxCode" & vbCrLf)
            MHCalendar.Append("  and MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "' and BatchCode=" & Batchcode)
            tmpCMD.CommandText = MHCalendar.ToString
            tmpCMD.ExecuteNonQuery()
            MHCalendar.Remove(0, MHCalendar.Length)
            ' Net values are written last, after the gross and tax columns they add up.
            MHCalendar.Append(" Update MonthEndBatches set NetStkValueatCost=GrsStkValueatCost+TaxStkValueatCost,")
            MHCalendar.Append(" NetStkValueatPurchase=GrsStkValueatPurchase+TaxStkValueatPurchase,")
            MHCalendar.Append(" NetStkValueatSale=GrsStkValueatSale+TaxStkValueatSale")
            MHCalendar.Append(" where MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "' and BatchCode=" & Batchcode)
            tmpCMD.CommandText = MHCalendar.ToString
            tmpCMD.ExecuteNonQuery()


        Catch ex As Exception
            Throw ex
        Finally
            tmpCMD.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Adds Stock to the batch's rows for each month from FromDate's month to ToDate's month, then
    ''' revalues each of those months with the given cost percentage. Months without a row are not
    ''' created, so only existing snapshots change.
    ''' </summary>
    Public Shared Function Updatestock(ByVal BatchCode As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Stock As Double, ByVal ItemcostPer As Double, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        Dim MyCMD As System.Data.SqlClient.SqlCommand
        Dim tmpDate As Date
        Dim CommandText As String
        Try
            MyCMD = New System.Data.SqlClient.SqlCommand
            MyCMD.Connection = TempCon
            If TempTrans IsNot Nothing Then
                MyCMD.Transaction = TempTrans
            End If
            MyCMD.CommandTimeout = 0
            ' Both bounds are rewritten to the first of their month, so a range from 15 Jan to 10
            ' Mar covers the rows for 1 Jan, 1 Feb and 1 Mar.
            CommandText = " Update MonthEndBatches set Stock=Stock+" & Stock & " where Batchcode=" & BatchCode & " and MonthofStatistics between '" & Format(FromDate, "MM/01/yy") & "' and '" & Format(ToDate, "MM/01/yy") & "'"
            MyCMD.CommandText = CommandText
            MyCMD.ExecuteNonQuery()
            tmpDate = CType(Format(FromDate, "01/MM/yy"), Date)
            ' The loop compares each month start with ToDate itself. With ToDate 10 Mar it
            ' revalues 1 Jan, 1 Feb and 1 Mar and stops at 1 Apr.
            Do Until tmpDate > CType(ToDate, Date)
                UpdateBatchStockValue(tmpDate, BatchCode, ItemcostPer, TempCon, TempTrans)
                tmpDate = DateAdd(DateInterval.Month, CType(1, Double), CType(tmpDate, Date))
            Loop
        Catch ex As Exception
            Throw ex
        Finally
            If MyCMD IsNot Nothing Then MyCMD.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Works like the overload above, except that the revaluation is passed an item-cost percentage
    ''' of 85.
    ''' </summary>
    Public Shared Function Updatestock(ByVal BatchCode As Integer, ByVal FromDate As Date, ByVal ToDate As Date, ByVal Stock As Double, ByVal TempCon As System.Data.IDbConnection, Optional ByVal TempTrans As System.Data.IDbTransaction = Nothing)
        Dim MyCMD As System.Data.SqlClient.SqlCommand
        Dim tmpDate As Date
        Dim CommandText As String
        Try
            MyCMD = New System.Data.SqlClient.SqlCommand
            MyCMD.Connection = TempCon
            If TempTrans IsNot Nothing Then
                MyCMD.Transaction = TempTrans
            End If
            MyCMD.CommandTimeout = 0
            CommandText = " Update MonthEndBatches set Stock=Stock+" & Stock & " where Batchcode=" & BatchCode & " and MonthofStatistics between '" & Format(FromDate, "MM/01/yy") & "' and '" & Format(ToDate, "MM/01/yy") & "'"
            MyCMD.CommandText = CommandText
            MyCMD.ExecuteNonQuery()
            tmpDate = CType(Format(FromDate, "01/MM/yy"), Date)
            Do Until tmpDate > CType(ToDate, Date)
                UpdateBatchStockValue(tmpDate, BatchCode, 85, TempCon, TempTrans)
                tmpDate = DateAdd(DateInterval.Month, CType(1, Double), CType(tmpDate, Date))
            Loop
        Catch ex As Exception
            Throw ex
        Finally
            If MyCMD IsNot Nothing Then MyCMD.Dispose()
        End Try
    End Function

End Class
End Namespace
