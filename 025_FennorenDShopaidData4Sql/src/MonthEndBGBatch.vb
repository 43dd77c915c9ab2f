' Keeps month-end stock snapshots for individual batches in SQL Server up to date and recalculates
' their stock values. An instance loads exactly one snapshot row matching a WHERE condition.
' UpdateStockValue, and then UpdateFreestockValue inside it, recompute gross, tax and net amounts
' at cost, sale and purchase price in memory, and Update writes them back.
' UpdateMonthEndStatistics and both Updatestock overloads apply quantity changes month by month
' with raw SQL, then call UpdateBatchStockValue once for each month they touched. All tax rates
' come from Util1.DSTax, which must be loaded before any valuation runs. Every statement runs on
' the caller's connection and optional transaction.
#Region " Imports "

Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports Fennoren
Imports System.Text

#End Region

#Region " Public Class MonthEndBGBatch : Inherits GenericMonthEndBGBatch "

''' <summary>
''' Both constructors set ActionCommand to a SqlCommand and ConnectionType to MSSQL. Only the
''' constructor that takes a condition reads a row from the database.
''' </summary>
<Serializable()> _
Public Class MonthEndBGBatch : Inherits GenericMonthEndBGBatch

#Region " Data Members Based on Database Fields "


#End Region

#Region " Protected Members "

#Region " Protected Members Inherited from GenericMonthEndBGBatch "


#Region " Protected Members "

#End Region


#End Region

#End Region

#Region " Class Constants "

#End Region

#Region " Public Properties Based on Fields "


#End Region

#Region " Public Constructors "

    ''' <summary>
    ''' Constructor that necessitates the use of a Connection object 
    ''' to be supplied by the user.
    ''' </summary>
    ''' 
    Public Sub New(ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing)
        MyBase.New(Connection, Transaction)
        ' This constructor reads nothing, so the field members keep whatever values the base
        ' constructor left in them.
        ActionCommand = New SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
    End Sub


    ''' <summary>
    ''' Constructor with a condition
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <param name="Connection"></param>
    ''' <param name="Transaction"></param>
    Public Sub New(ByVal Condition As String, ByVal Connection As IDbConnection, Optional ByVal Transaction As IDbTransaction = Nothing, Optional ByVal IsLockRequired As Boolean = False)
        ' Condition is raw WHERE-clause text. Any string literals in it must already be quoted, as
        ' UpdateBatchStockValue does for the month.
        MyBase.New(Condition, Connection, Transaction, IsLockRequired)
        ActionCommand = New SqlCommand
        ConnectionType = Fennoren.DBConnectionType.MSSQL
        Try
            ' Nothing is passed because the override runs its own query and ignores the reader
            ' argument. If no row or more than one row matches, the exception reaches the caller,
            ' so a fully constructed instance always holds the values of a single row.
            SetFieldValuesToFieldMembers(Nothing)
        Catch ex As MonthEndBGBatchNotFoundException
            'If is here, then either _Condition,  is not correct
            Throw ex

        Catch ex2 As MonthEndBGBatchOverflowException
            'If is here, then either _Condition,  is not unique - ie should find only 1 record
            Throw ex2

        Catch exp As Exception
            Throw exp
        End Try
    End Sub

#End Region

#Region " Private or Protected Methods "

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Supplied all the fields via a DataReader object
    ''' </summary>
    ''' <param name="Reader"></param>
    Protected Overrides Sub SetFieldValuesToFieldMembers(ByVal Reader As System.Data.IDataReader) 'Get all field values into appropriate variables
        ' Reads the row that Condition selects and checks that it is unique. The base overload
        ' copies the column values into the field members.
        Try
            ' Condition is appended verbatim after WHERE. It must be a valid predicate on the
            ' columns of Table.
            Dim SqlQuery As String = "SELECT * FROM " & Table & " WHERE " & Condition
            Dim Cmd As SqlCommand = New SqlCommand(SqlQuery, Connection)
            ' When Transaction is Nothing the cast yields Nothing and the query runs outside any
            ' transaction. Otherwise it joins the caller's transaction, which SQL Server requires
            ' when one is open on the connection.
            Cmd.Transaction = CType(Transaction, SqlTransaction)
            Dim Dr As SqlDataReader
            Dr = Cmd.ExecuteReader()

            ' An empty result falls to the Else branch and raises the not-found exception for the
            ' same Condition.
            If Dr.HasRows = True Then
                Dr.Read()
                ' The first row's values are copied before uniqueness is checked. On overflow
                ' those values are already in the members, but the caller only sees the exception.
                MyBase.SetFieldValuesToFieldMembers(Dr)

                ' A second successful Read means the condition matched two or more rows.
                If Dr.Read() Then
                    'There should be only 1 record corresponding to the condition
                    Dr.Close()
                    Cmd.Dispose()
                    Throw New MonthEndBGBatchOverflowException(Condition)
                Else
                    Dr.Close()
                    Cmd.Dispose()
                    ' Returning here is the only way the method ends without an exception.
                    Return
                End If
            Else
                Dr.Close()
                Cmd.Dispose()
                Throw New MonthEndBGBatchNotFoundException(Condition)
            End If

        Catch ex As MonthEndBGBatchNotFoundException
            Throw ex

        Catch ex2 As MonthEndBGBatchOverflowException
            Throw ex2

        Catch exp As Exception
            Throw exp
        End Try

    End Sub


    ''' <summary>
    ''' Loads the snapshot for one batch and month, revalues it, and saves it. UpdateStockValue must
    ''' run before Update, because Update persists the values it computes. The month is formatted as
    ''' MM/dd/yy, so the server must read the literal as month-day-year. The first day of the third
    ''' month becomes '03/01/yy'.
    ''' </summary>
    Public Shared Function UpdateBatchStockValue(ByVal MonthofStatistics As DateTime, ByVal Batchcode As Integer, ByVal ItemcostPercentage As Double, ByVal TempCon As IDbConnection, Optional ByVal TempTrans As IDbTransaction = Nothing)
        Try
            Dim MEBatch As MonthEndBGBatch
            ' No lock is requested. If there is no row, or more than one, for the month and batch,
            ' the constructor throws and nothing is updated.
            MEBatch = New MonthEndBGBatch("MonthofStatistics='" & Format(MonthofStatistics, "MM/dd/yy") & "' and BatchCode=" & Batchcode, TempCon, TempTrans)
            MEBatch.UpdateStockValue(ItemcostPercentage)
            MEBatch.Update()
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Recomputes gross, tax and net stock values at cost, sale and purchase price from the loaded
    ''' fields and the purchase tax code, then values the free stock. Results stay in memory until
    ''' Update is called.
    ''' </summary>
    Public Sub UpdateStockValue(ItemcostPercentage As Double)
        Try
            'Note Equivalent Sql function is wFn_MonthEndBatchStkvalue
            Dim lBatchCode As Integer = BatchCode
            ' Any non-zero stock, negative included, sets the flag to 1.
            If Stock <> 0.0 Then
                StockExist = 1
            Else
                StockExist = 0
            End If
            ' Replaces a zero purchase unit with 1 so the divisions below cannot divide by zero.
            ' The replaced value is written back when Update runs.
            If PurchaseUnit = 0.0 Then
                PurchaseUnit = 1
            End If

            ' Every output is reset first. Amounts that no branch below assigns therefore end as
            ' zero rather than keeping values loaded from the row.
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

            ' Cost basis priority: ItemCost, then PurchasePrice, then SalePrice scaled by the
            ' percentage. Example: Stock 10, ItemCost 0, PurchasePrice 0, SalePrice 50, percentage
            ' 85, PurchaseUnit 5 gives 50*85/100 = 42.5, then 42.5/5 = 8.5, then 8.5*10 = 85. A
            ' negative PurchasePrice with no ItemCost matches no branch, so the cost stays 0.
            If ItemCost > 0.0 Then
                GrsStkValueatCost = (Stock * ItemCost) / PurchaseUnit
            ElseIf ItemCost <= 0.0 And PurchasePrice > 0.0 Then
                GrsStkValueatCost = (Stock * PurchasePrice) / PurchaseUnit
            ElseIf ItemCost <= 0.0 And PurchasePrice = 0.0 And SalePrice > 0.0 Then
                GrsStkValueatCost = Stock * (((SalePrice * ItemcostPercentage) / 100.0) / PurchaseUnit)
            End If

            ' The tax DataSet must exist and contain at least one table. Otherwise a plain
            ' Exception stops the valuation.
            If Util1.DSTax Is Nothing Then
                Throw New Exception("Tax Data not Found")
            Else
                If Util1.DSTax.Tables.Count <= 0 Then
                    Throw New Exception("Tax Data not Found")
                End If
            End If
            ' The filter compares TaxCode numerically against PurchaseTaxCode. If several rows
            ' match, only the first is used.
            RowTax = Util1.DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
            ' When the code is missing from the valid tax table, DSInvalidTax is checked so the
            ' message can tell an invalid code from an unknown one. Either way an exception is
            ' thrown, so the code after this block always has at least one row.
            If RowTax.Length = 0 Then
                If Util1.DSInvalidTax Is Nothing = False Then
                    If Util1.DSInvalidTax.Tables.Count > 0 Then
                        RowTax = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                        ' A non-zero Length converts to True, so any match in the invalid table
                        ' produces this message.
                        If RowTax.Length Then
                            Throw New Exception("Invalid Purchase Tax")
                        End If
                    End If

                End If
                Throw New Exception("Purchase Tax not Found")
            Else

            End If
            ' Only Centralsalestax, Localsalestax and Taxonmrp feed the calculations below. The
            ' other fields are copied but not used here.
            Dim TaxRate As TaxStruct
            TaxRate.Taxcode = RowTax(0).Item("Taxcode")
            TaxRate.Description = RowTax(0).Item("Description")
            TaxRate.Centralsalestax = RowTax(0).Item("Centralsalestax")
            TaxRate.Localsalestax = RowTax(0).Item("Localsalestax")
            TaxRate.Surcharge = RowTax(0).Item("Surcharge")
            TaxRate.Taxonmrp = RowTax(0).Item("Taxonmrp")
            TaxRate.Mrpinclusive = RowTax(0).Item("Mrpinclusive")
            TaxRate.Taxmode = RowTax(0).Item("Taxmode")
            TaxRate.TaxApplicable = RowTax(0).Item("TaxApplicable")
            TaxRate.CESS = RowTax(0).Item("CESS")
            TaxRate.Inactive = RowTax(0).Item("Inactive")
            ' With both rates, central tax applies first and local tax is charged on gross plus
            ' central. Example: gross 100, central 2, local 5 gives 2 + 102*0.05 = 7.1. MRP-based
            ' tax applies only when neither percentage is positive: Stock 10, MRP 20, PurchaseUnit
            ' 1, Taxonmrp 4 gives 8, whatever the gross value.
            If TaxRate.Localsalestax > 0.0 And TaxRate.Centralsalestax > 0.0 Then
                TaxStkValueatCost = (GrsStkValueatCost * (TaxRate.Centralsalestax / 100.0)) + ((GrsStkValueatCost + (GrsStkValueatCost * (TaxRate.Centralsalestax / 100.0))) * (TaxRate.Localsalestax / 100.0))
            ElseIf TaxRate.Localsalestax > 0.0 Then
                TaxStkValueatCost = (GrsStkValueatCost * (TaxRate.Localsalestax / 100.0))
            ElseIf TaxRate.Centralsalestax > 0.0 Then
                TaxStkValueatCost = (GrsStkValueatCost * (TaxRate.Centralsalestax / 100.0))
            ElseIf TaxRate.Taxonmrp > 0.0 Then
                TaxStkValueatCost = Stock * (MRP / PurchaseUnit) * (TaxRate.Taxonmrp / 100)
            End If
            ' Holds the central-tax part alone, in the combined case as well. In the example above
            ' it is 2, while the total tax is 7.1.
            If TaxRate.Centralsalestax > 0.0 Then
                CSTStkValue = (GrsStkValueatCost * (TaxRate.Centralsalestax / 100.0))
            End If
            NetStkValueatCost = (GrsStkValueatCost + TaxStkValueatCost)

            ' The sale valuation divides by SaleUnit, not PurchaseUnit. The MRP tax branch below
            ' still divides MRP by PurchaseUnit, the same as the cost branch.
            GrsStkValueatSale = ((SalePrice * Stock) / SaleUnit)
            'Tax on Salevalue
            If TaxRate.Localsalestax > 0.0 And TaxRate.Centralsalestax > 0.0 Then
                TaxStkValueatSale = (GrsStkValueatSale * (TaxRate.Centralsalestax / 100.0)) + ((GrsStkValueatSale + (GrsStkValueatSale * (TaxRate.Centralsalestax / 100.0))) * (TaxRate.Localsalestax / 100.0))
            ElseIf TaxRate.Localsalestax > 0.0 Then
                TaxStkValueatSale = (GrsStkValueatSale * (TaxRate.Localsalestax / 100.0))
            ElseIf TaxRate.Centralsalestax > 0.0 Then
                TaxStkValueatSale = (GrsStkValueatSale * (TaxRate.Centralsalestax / 100.0))
            ElseIf TaxRate.Taxonmrp > 0.0 Then
                TaxStkValueatSale = Stock * (MRP / PurchaseUnit) * (TaxRate.Taxonmrp / 100)
            End If
            NetStkValueatSale = GrsStkValueatSale + TaxStkValueatSale
            ' A positive PurchasePrice is valued directly. Otherwise the purchase basis copies the
            ' gross cost, which may itself come from ItemCost or the sale-price percentage.
            If PurchasePrice > 0.0 Then
                GrsStkValueatPurchase = (Stock * PurchasePrice / PurchaseUnit)
            Else
                GrsStkValueatPurchase = GrsStkValueatCost
            End If
            ' Uses the same tax rules as the cost and sale bases, applied to the purchase-price
            ' gross.
            If TaxRate.Localsalestax > 0.0 And TaxRate.Centralsalestax > 0.0 Then
                TaxStkValueatPurchase = (GrsStkValueatPurchase * (TaxRate.Centralsalestax / 100.0)) + ((GrsStkValueatPurchase + (GrsStkValueatPurchase * (TaxRate.Centralsalestax / 100.0))) * (TaxRate.Localsalestax / 100.0))
            ElseIf TaxRate.Localsalestax > 0.0 Then
                TaxStkValueatPurchase = (GrsStkValueatPurchase * (TaxRate.Localsalestax / 100.0))
            ElseIf TaxRate.Centralsalestax > 0.0 Then
                TaxStkValueatPurchase = (GrsStkValueatPurchase * (TaxRate.Centralsalestax / 100.0))
            ElseIf TaxRate.Taxonmrp > 0.0 Then
                TaxStkValueatPurchase = Stock * (MRP / PurchaseUnit) * (TaxRate.Taxonmrp / 100)
            End If
            NetStkValueatPurchase = (GrsStkValueatPurchase + TaxStkValueatPurchase)

            ' Runs last, so free stock sees PurchaseUnit already defaulted to 1 and uses the same
            ' percentage.
            UpdateFreestockValue(ItemcostPercentage)


        Catch NotFound As TaxNotFoundException
            Throw NotFound
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Holds the most recent tax lookup. Both valuation methods reselect it before reading it, so
    ''' neither depends on the other's earlier result.
    ''' </summary>
    Private RowTax() As System.Data.DataRow

    ''' <summary>
    ''' Values the free quantity at cost, purchase and sale price, with tax, using the same basis
    ''' priority and tax rules as the main stock. No net totals are kept for free stock.
    ''' </summary>
    Private Sub UpdateFreestockValue(ByVal itemcostpercentage As Double)
        Try
            'Note Equivalent Sql function is wFn_ProductTrans_UpdateFreestockValue
            FreeStockTaxatCost = 0.0
            FreeStockValueatCost = 0.0
            FreeStockTaxatPurchaseprice = 0.0
            FreeStockValueatPurchaseprice = 0.0
            FreeStockTaxatSalePrice = 0.0
            FreeStockValueatSaleprice = 0.0
            ' Zero or negative free stock leaves all six free-stock amounts at the zero set just
            ' above, and skips the tax lookup entirely.
            If FreeStock > 0.0 Then

                If ItemCost > 0.0 Then
                    FreeStockValueatCost = FreeStock * ItemCost / PurchaseUnit
                ElseIf ItemCost <= 0.0 And PurchasePrice > 0.0 Then
                    FreeStockValueatCost = FreeStock * PurchasePrice / PurchaseUnit
                ElseIf ItemCost <= 0.0 And PurchasePrice = 0.0 And SalePrice > 0.0 Then
                    FreeStockValueatCost = FreeStock * (((SalePrice * itemcostpercentage) / 100.0) / PurchaseUnit)
                End If

                ' The sale value divides by SaleUnit, while the cost and purchase values divide by
                ' PurchaseUnit.
                FreeStockValueatSaleprice = SalePrice * FreeStock / SaleUnit
                If PurchasePrice > 0.0 Then
                    FreeStockValueatPurchaseprice = FreeStock * PurchasePrice / PurchaseUnit
                Else
                    FreeStockValueatPurchaseprice = FreeStockValueatCost
                End If
                If Util1.DSTax Is Nothing Then
                    Throw New Exception("Tax Data not Found")
                Else
                    If Util1.DSTax.Tables.Count <= 0 Then
                        Throw New Exception("Tax Data not Found")
                    End If
                End If

                ' The lookup repeats UpdateStockValue's lookup with the same PurchaseTaxCode. When
                ' this is called from there, the row found is the same one.
                RowTax = Util1.DSTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                If RowTax.Length = 0 Then
                    If Util1.DSInvalidTax Is Nothing = False Then
                        If Util1.DSInvalidTax.Tables.Count > 0 Then
                            RowTax = Util1.DSInvalidTax.Tables(0).Select("TaxCode=" & PurchaseTaxCode)
                            If RowTax.Length Then
                                Throw New Exception("Invalid Purchase Tax")
                            End If
                        End If

                    End If
                    Throw New Exception("Purchase Tax not Found")
                End If

                Dim TaxRate As TaxStruct
                TaxRate.Taxcode = RowTax(0).Item("Taxcode")
                TaxRate.Description = RowTax(0).Item("Description")
                TaxRate.Centralsalestax = RowTax(0).Item("Centralsalestax")
                TaxRate.Localsalestax = RowTax(0).Item("Localsalestax")
                TaxRate.Surcharge = RowTax(0).Item("Surcharge")
                TaxRate.Taxonmrp = RowTax(0).Item("Taxonmrp")
                TaxRate.Mrpinclusive = RowTax(0).Item("Mrpinclusive")
                TaxRate.Taxmode = RowTax(0).Item("Taxmode")
                TaxRate.TaxApplicable = RowTax(0).Item("TaxApplicable")
                TaxRate.CESS = RowTax(0).Item("CESS")
                TaxRate.Inactive = RowTax(0).Item("Inactive")

                ' With both rates, the compounding matches the main stock: central first, then
                ' local on gross plus central. Each free-stock basis gets its own tax figure.
                If TaxRate.Localsalestax > 0.0 And TaxRate.Centralsalestax > 0.0 Then
                    FreeStockTaxatCost = (FreeStockValueatCost * (TaxRate.Centralsalestax / 100.0)) + ((FreeStockValueatCost + (FreeStockValueatCost * (TaxRate.Centralsalestax / 100.0))) * (TaxRate.Localsalestax / 100.0))
                    FreeStockTaxatPurchaseprice = (FreeStockValueatPurchaseprice * (TaxRate.Centralsalestax / 100.0)) + ((FreeStockValueatPurchaseprice + (FreeStockValueatPurchaseprice * (TaxRate.Centralsalestax / 100.0))) * (TaxRate.Localsalestax / 100.0))
                    FreeStockTaxatSalePrice = (FreeStockValueatSaleprice * (TaxRate.Centralsalestax / 100.0)) + ((FreeStockValueatSaleprice + (FreeStockValueatSaleprice * (TaxRate.Centralsalestax / 100.0))) * (TaxRate.Localsalestax / 100.0))
                ElseIf TaxRate.Localsalestax > 0.0 Then
                    FreeStockTaxatCost = (FreeStockValueatCost * (TaxRate.Localsalestax / 100.0))
                    FreeStockTaxatPurchaseprice = (FreeStockValueatPurchaseprice * (TaxRate.Localsalestax / 100.0))
                    FreeStockTaxatSalePrice = (FreeStockValueatSaleprice * (TaxRate.Localsalestax / 100.0))
                ElseIf TaxRate.Centralsalestax > 0.0 Then
                    FreeStockTaxatCost = (FreeStockValueatCost * (TaxRate.Centralsalestax / 100.0))
                    FreeStockTaxatPurchaseprice = (FreeStockValueatPurchaseprice * (TaxRate.Centralsalestax / 100.0))
                    FreeStockTaxatSalePrice = (FreeStockValueatSaleprice * (TaxRate.Centralsalestax / 100.0))
                ElseIf TaxRate.Taxonmrp > 0.0 Then
                    ' With MRP-based tax, all three free-stock taxes come out identical, because
                    ' none of them depends on the basis value.
                    FreeStockTaxatCost = FreeStock * (MRP / PurchaseUnit) * (TaxRate.Taxonmrp / 100)
                    FreeStockTaxatPurchaseprice = FreeStock * (MRP / PurchaseUnit) * (TaxRate.Taxonmrp / 100)
                    FreeStockTaxatSalePrice = FreeStock * (MRP / PurchaseUnit) * (TaxRate.Taxonmrp / 100)
                End If
            End If
        Catch NotFound As TaxNotFoundException
            Throw NotFound
        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Applies one transaction's quantities to each month's batch snapshot from the bill's month up
    ''' to, but not including, MonthOfStatistics, and revalues each of those months. When
    ''' UpdStatistics is True, it also refreshes the product-level totals in ProductTrans. The Stock
    ''' and FreeStock arguments are used only on the purchase path. The sales path reads its
    ''' quantities from the sale line.
    ''' </summary>
    Public Shared Function UpdateMonthEndStatistics(ByVal MonthOfStatistics As DateTime _
                                                   , ByVal BatchCode As Integer _
                                                   , ByVal BillDate As DateTime _
                                                   , ByVal TransactionId As Integer _
                                                   , ByVal TransactionMode As Short _
                                                   , ByVal Stock As Double _
                                                   , ByVal FreeStock As Double _
                                                   , ByVal DiscStock As Double _
                                                   , ByVal ItemCostPer As Double _
                                                   , ByVal UpdStatistics As Boolean _
                                                   , ByVal Con As IDbConnection _
                                                   , Optional ByVal Trans As IDbTransaction = Nothing _
                                                   )
        Dim SqlCmd As SqlCommand = Nothing
        Try
            Dim StmBuld As New System.Text.StringBuilder
            SqlCmd = New SqlCommand
            SqlCmd.Connection = Con
            If Trans Is Nothing = False Then
                SqlCmd.Transaction = Trans
            End If
            SqlCmd.CommandType = CommandType.Text
            ' Zero means the command waits without a time limit, because these updates can cover
            ' many months.
            SqlCmd.CommandTimeout = 0

            Dim CurLoop As Date
            Dim levelcount As Integer = 0
            ' Starts at the first day of the bill's month. The string uses day-first order, so the
            ' parse depends on the current culture reading dates day first.
            CurLoop = CDate(Format(BillDate, "01/MM/yy"))
            ' Each month before MonthOfStatistics gets a quantity update and a revaluation. The
            ' month equal to it only gets the ProductTrans refresh. Example: a bill in month 1 and
            ' statistics month 3 updates months 1 and 2, then only refreshes month 3.
            While CurLoop <= MonthOfStatistics
                If CurLoop < MonthOfStatistics Then
                    StmBuld.Remove(0, StmBuld.Length)
                    ' Any value other than 1 takes the purchase and credit-note path.
                    If TransactionMode = 1 Then 'Sales and Debitnote Transactions
                        ' Adds a zero-quantity row, with batch attributes taken from the
                        ' transaction's view row, only when none exists. The UPDATE that follows
                        ' then always has a row to add to.
                        StmBuld.Append("if not exists(select BatchCode from MonthEndBGBatches where MonthofStatistics='" & Format(CurLoop, "MM/dd/yy") & "' and BatchCode=" & BatchCode & ") " & vbCrLf)
                        StmBuld.Append(" insert into MonthEndBatches(MonthofStatistics,Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription," & vbCrLf)
                        StmBuld.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)" & vbCrLf)
                        StmBuld.Append(" select '" & Format(CurLoop, "MM/dd/yy") & "',Batchcode,ProductCode,0 as stock,0 as FreeStock,0 as DiscStock,BatchDescription,ExpiryDate," & vbCrLf)
                        StmBuld.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId" & vbCrLf)
                        StmBuld.Append(" from dvw_ProductSaleInformation where Id=" & TransactionId)
                        SqlCmd.CommandText = StmBuld.ToString
                        SqlCmd.ExecuteNonQuery()
                        ' Loads the sale line and its bill header. The header is matched on bill
                        ' date and bill number, with single quotes in the number doubled so the
                        ' literal stays valid.
                        Dim dsPSI As New ProductSaleInformation("ID =" & TransactionId, Con, Trans, False, True)
                        Dim dsSI As New SaleInformation("BillDate = '" & Format(dsPSI.Transactiondate, "MM/dd/yy") & "' and BNumber = '" & Replace(dsPSI.BNumber, "'", "''") & "'", Con, Trans, False, True)
                        StmBuld.Remove(0, StmBuld.Length)
                        ' Three cases. Example: with no scheme, Quantity 10, Freequantity 2 and
                        ' FreeTag 0, stock rises by 12 and free stock by 2 when both bill checks
                        ' pass. When FreeTag is set, all 10 count as stock and, under the same
                        ' checks, as free stock. Otherwise only the 10 is added.
                        If dsPSI.Schemecode = 0 And dsPSI.Freequantity <> 0 And (dsPSI.FreeTag = 0) Then
                            'Scheme checking added in If Condition
                            StmBuld.Append("Update MonthEndBatches set Stock=Stock +" & dsPSI.Quantity + dsPSI.Freequantity & vbCrLf)
                            If dsSI.CheckFreeStockInBill Then
                                'Free Stock
                                If dsSI.CheckBatchFreeStock Then
                                    StmBuld.Append(" ,FreeStock=FreeStock+" & dsPSI.Freequantity & vbCrLf)
                                End If
                            End If
                        ElseIf dsPSI.FreeTag <> 0 Then
                            StmBuld.Append("Update MonthEndBatches set Stock=Stock +" & dsPSI.Quantity & vbCrLf)
                            If dsSI.CheckFreeStockInBill Then
                                'Free Stock
                                If dsSI.CheckBatchFreeStock Then
                                    StmBuld.Append(" ,FreeStock=FreeStock+" & dsPSI.Quantity & vbCrLf)
                                End If
                            End If
                        Else
                            StmBuld.Append("Update MonthEndBatches set Stock=Stock +" & dsPSI.Quantity & vbCrLf)
                        End If

                        ' Discounted stock always comes from the DiscStock argument, on both
                        ' paths.
                        StmBuld.Append(" ,DisStock=DisStock+" & DiscStock & vbCrLf)
                        StmBuld.Append(" where MonthOfStatistics='" & Format(CurLoop, "MM/dd/yy") & "'" & vbCrLf)
                        StmBuld.Append(" and Batchcode=" & BatchCode)
                        SqlCmd.CommandText = StmBuld.ToString
                        SqlCmd.ExecuteNonQuery()

                    Else 'Purchase Transactions and creditnote
                        StmBuld.Append("if not exists(select BatchCode from MonthEndBGBatches where MonthofStatistics='" & Format(CurLoop, "MM/dd/yy") & "' and BatchCode=" & BatchCode & ") " & vbCrLf)
                        StmBuld.Append(" insert into MonthEndBatches(MonthofStatistics,Batchcode,ProductCode,Stock,FreeStock,DisStock,BatchDescription," & vbCrLf)
                        StmBuld.Append(" ExpiryDate,PurchaseTaxCode,PurchasePrice,PurchaseUnit,SalesTaxCode,SalePrice,SaleUnit,MRP,ItemCost,LocationId)" & vbCrLf)
                        StmBuld.Append(" select '" & Format(CurLoop, "MM/dd/yy") & "',Batchcode,ProductCode,0 as stock,0 as FreeStock,0 as DiscStock,BatchDescription,ExpiryDate," & vbCrLf)
                        StmBuld.Append(" PurchaseTaxCode, PurchasePrice, PurchaseUnit, SalesTaxCode, SalePrice, SaleUnit, MRP, ItemCost, LocationId" & vbCrLf)
                        StmBuld.Append(" from dvw_PurchaseTrans where Id=" & TransactionId)
                        SqlCmd.CommandText = StmBuld.ToString
                        SqlCmd.ExecuteNonQuery()
                        StmBuld.Remove(0, StmBuld.Length)
                        ' Stock and FreeStock are summed first, so purchased free units also count
                        ' in total stock. For example, 10 and 2 add 12 to Stock and 2 to
                        ' FreeStock.
                        StmBuld.Append("Update MonthEndBatches set Stock=Stock +" & Stock + FreeStock & vbCrLf)
                        StmBuld.Append(" ,FreeStock=FreeStock+" & FreeStock & vbCrLf)
                        StmBuld.Append(" ,DisStock=DisStock+" & DiscStock & vbCrLf)
                        StmBuld.Append(" where MonthOfStatistics='" & Format(CurLoop, "MM/dd/yy") & "'" & vbCrLf)
                        StmBuld.Append(" and Batchcode=" & BatchCode)
                        SqlCmd.CommandText = StmBuld.ToString
                        SqlCmd.ExecuteNonQuery()
                    End If
                    ' Revalues this month after its quantities change. It needs exactly one
                    ' snapshot row for the month and batch, or the constructor throws and the loop
                    ' stops, leaving the earlier months already changed.
                    UpdateBatchStockValue(CurLoop, BatchCode, ItemCostPer, Con, Trans)
                End If
                ' The first iteration, the bill's own month, is never refreshed, because
                ' levelcount is still 0 there.
                If UpdStatistics = True Then
                    If levelcount <> 0 Then
                        StmBuld.Remove(0, StmBuld.Length)
                        ' Opening figures for CurLoop are the sums of the previous month's
                        ' snapshots across all batches of the same product.
                        StmBuld.Append("update ProductTrans set" & vbCrLf)
                        StmBuld.Append(" OpeningStock=Stock," & vbCrLf)
                        StmBuld.Append("OpeningFreeStock= FreeStock," & vbCrLf)
                        StmBuld.Append("OpeningDiscountstock=DisStock," & vbCrLf)
                        StmBuld.Append("OpeningStockValue=GrsStkValueatcost," & vbCrLf)
                        StmBuld.Append("OpeningStockVat=TaxStkValueatcost," & vbCrLf)
                        StmBuld.Append("OpeningStockValueAtPurchase=GrsStkValueatPurchase," & vbCrLf)
                        StmBuld.Append("OpeningStockVATAtPurchase=TaxStkValueatPurchase" & vbCrLf)
                        StmBuld.Append("from (select ProductCode," & vbCrLf)
                        StmBuld.Append("isnull(sum(Stock),0) as Stock," & vbCrLf)
                        StmBuld.Append("isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," & vbCrLf)
                        StmBuld.Append("isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," & vbCrLf)
                        StmBuld.Append("isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," & vbCrLf)
                        StmBuld.Append("isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," & vbCrLf)
                        StmBuld.Append("isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," & vbCrLf)
                        StmBuld.Append("isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase, " & vbCrLf)
                        StmBuld.Append("isnull(sum(FreeStock),0) as FreeStock," & vbCrLf)
                        StmBuld.Append("isnull(sum(DisStock),0) as DisStock " & vbCrLf)
                        StmBuld.Append("FROM MonthEndBatches" & vbCrLf)
                        ' The batch's product code is taken from the previous month's snapshot.
                        ' That subquery must return a single value.
                        StmBuld.Append(" where ProductCode=(select ProductCode from MonthEndBGBatches where BatchCode=" & BatchCode & _
                                       "  and MonthofStatistics='" & Format(DateAdd(DateInterval.Month, (-1), CurLoop), "MM/dd/yy") & "') " & _
                                       " and MonthofStatistics='" & Format(DateAdd(DateInterval.Month, (-1), CurLoop), "MM/dd/yy") & "'")
                        StmBuld.Append("group by ProductCode)Batches " & vbCrLf)
                        StmBuld.Append("where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf)
                        StmBuld.Append("and Producttrans.MonthofStatistics='" & Format(CurLoop, "MM/dd/yy") & "'")
                        SqlCmd.CommandText = StmBuld.ToString
                        SqlCmd.ExecuteNonQuery()
                        StmBuld.Remove(0, StmBuld.Length)
                        ' Closing figures for CurLoop are the sums over all of the product's
                        ' batches for that month.
                        StmBuld.Append("update ProductTrans set" & vbCrLf)
                        StmBuld.Append("StockValueAtCostPrice=GrsStkValueatcost," & vbCrLf)
                        StmBuld.Append("StockVATAtCostPrice=TaxStkValueatcost," & vbCrLf)
                        StmBuld.Append("StockValueAtSalePrice=GrsStkValueatSale," & vbCrLf)
                        StmBuld.Append("StockVATAtSalePrice=TaxStkValueatSale," & vbCrLf)
                        StmBuld.Append("StockValueAtPurchasePrice=GrsStkValueatPurchase," & vbCrLf)
                        StmBuld.Append("StockVATAtPurchasePrice=TaxStkValueatPurchase," & vbCrLf)
                        StmBuld.Append("StockinHand=Stock," & vbCrLf)
                        StmBuld.Append("FreeStockInHand =FreeStock," & vbCrLf)
                        StmBuld.Append("DiscountStock = DisStock" & vbCrLf)
                        StmBuld.Append("from (select ProductCode," & vbCrLf)
                        StmBuld.Append("isnull(sum(Stock),0) as Stock," & vbCrLf)
                        StmBuld.Append("isnull(sum(GrsStkValueatCost),0) as GrsStkValueatCost," & vbCrLf)
                        StmBuld.Append("isnull(sum(TaxStkValueatCost),0) as TaxStkValueatCost," & vbCrLf)
                        StmBuld.Append("isnull(sum(GrsStkValueatSale),0) as GrsStkValueatSale," & vbCrLf)
                        StmBuld.Append("isnull(sum(TaxStkValueatSale),0) as TaxStkValueatSale," & vbCrLf)
                        StmBuld.Append("isnull(sum(GrsStkValueatPurchase),0) as GrsStkValueatPurchase," & vbCrLf)
                        StmBuld.Append("isnull(sum(TaxStkValueatPurchase),0) as TaxStkValueatPurchase, " & vbCrLf)
                        StmBuld.Append("isnull(sum(FreeStock),0) as FreeStock," & vbCrLf)
                        StmBuld.Append("isnull(sum(DisStock),0) as DisStock " & vbCrLf)
                        ' Months before MonthOfStatistics sum their own snapshots. The statistics
                        ' month itself sums the live Batches table instead, because no snapshot
                        ' for it has been updated in this loop.
                        If CurLoop < MonthOfStatistics Then
                            StmBuld.Append("FROM MonthEndBatches" & vbCrLf)
                            StmBuld.Append(" where ProductCode=(select ProductCode from MonthEndBGBatches where BatchCode=" & BatchCode & _
                                           "  and MonthofStatistics='" & Format(CurLoop, "MM/dd/yy") & "') " & _
                                           " and MonthofStatistics='" & Format(CurLoop, "MM/dd/yy") & "'")
                        Else
                            StmBuld.Append("FROM Batches" & vbCrLf)
                            StmBuld.Append(" where ProductCode=(select ProductCode from Batches where BatchCode=" & BatchCode & ")")
                        End If
                        StmBuld.Append("group by ProductCode)Batches " & vbCrLf)
                        StmBuld.Append("where Batches.ProductCode = ProductTrans.ProductCode" & vbCrLf)
                        StmBuld.Append("and Producttrans.MonthofStatistics='" & Format(CurLoop, "MM/dd/yy") & "'")
                        SqlCmd.CommandText = StmBuld.ToString
                        SqlCmd.ExecuteNonQuery()
                    End If
                End If
                ' Moves to the first of the next month. Adding a month to a first-of-month date
                ' always lands on the next month's first.
                CurLoop = DateAdd(DateInterval.Month, 1, CurLoop)
                levelcount += 1
            End While

        Catch exp As Exception
            Throw exp
        Finally
            SqlCmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Adds Stock to every snapshot of the batch from FromDate's month through ToDate's month, then
    ''' revalues each of those months. Both bounds are formatted as the first of their month, so the
    ''' BETWEEN covers whole months.
    ''' </summary>
    Public Shared Function Updatestock(ByVal BatchCode As Integer _
                                       , ByVal FromDate As DateTime _
                                       , ByVal ToDate As DateTime _
                                       , ByVal Stock As Double _
                                       , ByVal ItemcostPer As Double _
                                       , ByVal TempCon As IDbConnection _
                                       , Optional ByVal TempTrans As IDbTransaction = Nothing _
                                       )
        Try
            Dim SqlCmd As SqlCommand = Nothing
            SqlCmd = New SqlCommand
            SqlCmd.Connection = TempCon
            If TempTrans Is Nothing = False Then
                SqlCmd.Transaction = TempTrans
            End If
            SqlCmd.CommandTimeout = 0
            Dim CurDate As Date
            Dim strSql As String
            ' Example: a FromDate in month 2 and a ToDate in month 4 become '02/01/yy' and
            ' '04/01/yy', so the rows for months 2, 3 and 4 are changed.
            strSql = " Update MonthEndBGBatches set Stock=Stock+" & Stock & " where Batchcode=" & BatchCode & " and MonthofStatistics between '" & Format(FromDate, "MM/01/yy") & "' and '" & Format(ToDate, "MM/01/yy") & "'"
            SqlCmd.CommandText = strSql
            SqlCmd.ExecuteNonQuery()
            ' Same day-first parse as in UpdateMonthEndStatistics. The loop runs while the month's
            ' first day is not after ToDate, which matches the months the UPDATE touched.
            CurDate = CDate(Format(FromDate, "01/MM/yy"))
            While CurDate <= ToDate
                ' Each month in the range needs exactly one snapshot row. A missing month throws
                ' and stops the loop, leaving the stock addition and the earlier revaluations in
                ' place unless the caller rolls back the transaction.
                UpdateBatchStockValue(CurDate, BatchCode, ItemcostPer, TempCon, TempTrans)
                CurDate = DateAdd(DateInterval.Month, 1, CurDate)
            End While

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Same as the overload above, except that revaluation uses a fixed item cost percentage of
    ''' 85.0. That figure matters only for rows with no ItemCost and no PurchasePrice.
    ''' </summary>
    Public Shared Function Updatestock(ByVal BatchCode As Integer _
                                       , ByVal FromDate As DateTime _
                                       , ByVal ToDate As DateTime _
                                       , ByVal Stock As Double _
                                       , ByVal TempCon As IDbConnection _
                                       , Optional ByVal TempTrans As IDbTransaction = Nothing _
                                       )
        Try
            Dim SqlCmd As SqlCommand = Nothing
            SqlCmd = New SqlCommand
            SqlCmd.Connection = TempCon
            If TempTrans Is Nothing = False Then
                SqlCmd.Transaction = TempTrans
            End If
            SqlCmd.CommandTimeout = 0
            Dim CurDate As Date
            Dim strSql As String
            strSql = " Update MonthEndBGBatches set Stock=Stock+" & Stock & " where Batchcode=" & BatchCode & " and MonthofStatistics between '" & Format(FromDate, "MM/01/yy") & "' and '" & Format(ToDate, "MM/01/yy") & "'"
            SqlCmd.CommandText = strSql
            SqlCmd.ExecuteNonQuery()
            CurDate = CDate(Format(FromDate, "01/MM/yy"))
            While CurDate <= ToDate
                ' Passing 85.0 here reproduces the other overload's behavior for callers that have
                ' no percentage of their own.
                UpdateBatchStockValue(CurDate, BatchCode, 85.0, TempCon, TempTrans)
                CurDate = DateAdd(DateInterval.Month, 1, CurDate)
            End While

        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
#End Region
